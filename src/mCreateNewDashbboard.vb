''' <summary>
''' Creates a new dashboard map from one of three bundled templates chosen in a dialog. The template
''' is copied under the entered name into the user's dashboard folder, then opened, retitled, saved
''' and shown zoomed to fit, with the name kept in the module-level dName between these steps.
''' </summary>
Module mCreateNewDashbboard
    Dim d As Mindjet.MindManager.Interop.Document
    Dim template1 As Boolean = False
    Dim template2 As Boolean = False
    Dim template3 As Boolean = False
    ''' <summary>
    ''' Holds the last entered name; it is overwritten each time the dialog is confirmed.
    ''' </summary>
    Dim dName As String = ""

    Public Sub DisplayCreateNewDashboardForm()

        ' Using disposes the dialog once its values have been read.
        Using newTask4MapsMap As New frmNewTask4MapsMap
            If newTask4MapsMap.ShowDialog = DialogResult.OK Then
                dName = newTask4MapsMap.TextBox1.Text

                ' An empty or one-character name closes the dialog with nothing created.
                If dName.Length > 1 Then
                    Try
                        'Check what template type was selected in frmNewTask4MapsMap and set template paths accordingly
                        Dim newDashboardTemplatePath As String = ""
                        If newTask4MapsMap.RadioButton1.Checked = True Then
                            newDashboardTemplatePath = task4mapsVariables.pathTemplatesTask4Maps & "Task4Maps-Master-Template-1.mmap"
                        ElseIf newTask4MapsMap.RadioButton2.Checked = True Then
                            newDashboardTemplatePath = task4mapsVariables.pathTemplatesTask4Maps & "Task4Maps-Master-Template-2.mmap"
                        ElseIf newTask4MapsMap.RadioButton3.Checked = True Then
                            newDashboardTemplatePath = task4mapsVariables.pathTemplatesTask4Maps & "Task4Maps-Master-Template-3.mmap"
                        End If

                        If System.IO.File.Exists(newDashboardTemplatePath) = True Then
                            If System.IO.File.Exists(task4mapsVariables.pathMyTask4Maps & dName & ".mmap") = False Then
                                ' An existing dashboard of the same name stops the process here,
                                ' so an earlier map is never replaced.
                                System.IO.File.Copy(newDashboardTemplatePath, task4mapsVariables.pathMyTask4Maps & dName & ".mmap")
                            Else
                                MsgBox("A Task4Maps dashboard with that name already exists.")
                                Exit Sub
                            End If
                        Else
                            MsgBox("Task4Maps cannot locate the template")
                            Exit Sub
                        End If

                        If System.IO.File.Exists(task4mapsVariables.pathMyTask4Maps & dName & ".mmap") = True Then
                            ' The copy is opened and its central topic renamed to the fixed
                            ' prefix, the entered name and "Dashboard" on a second line; saving
                            ' comes before activation and zooming.
                            Dim o_Map As Mindjet.MindManager.Interop.Document = Connect.o_MM.Documents.Open(task4mapsVariables.pathMyTask4Maps & dName & ".mmap", "", True)
                            o_Map.CentralTopic.Text = "Task4Maps : " & dName & vbNewLine & "Dashboard"
                            o_Map.Save()
                            o_Map.Activate()
                            o_Map.Zoom(Mindjet.MindManager.Interop.MmZoomOption.mmZoomOptionFitToMap)
                        Else
                            MsgBox("The template file could not be found. Please try again and check your Task4Maps installation.")
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                End If
            End If
        End Using
    End Sub
End Module
