''' <summary>
''' Shows the primary selected topic's Topic_Id attribute, read from the tasks namespace, in a form
''' opened without blocking.
''' </summary>
Module mDevelopmentTools

    Public Sub ViewAttributes()
        Dim m_Topic As Mindjet.MindManager.Interop.Topic = Connect.o_MM.ActiveDocument.Selection.PrimaryTopic
        Dim m_ViewAttributes As New frmEditCustomAttributes

        m_ViewAttributes.TextBox1.Text = m_Topic(mTaskActions.myTasksURI).GetAttributeValue("Topic_Id")

        m_ViewAttributes.Show()
    End Sub

End Module
