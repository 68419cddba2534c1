' Stand-in for the host program (not the real host): it sets the host's library registry value,
' loads the add-in through IDTExtensibility2 and then reads typed commands from standard input:
'   open <file> | select <topic text> | click <command name> | set <field> <value> | show | quit
' set fields: text, due, start (yyyy-MM-dd, or "none"), complete, priority.

Imports System.Globalization
Imports System.Xml.Linq
Imports Extensibility
Imports MM = Mindjet.MindManager.Interop

Module HostProgram
    Private app As MM.Application
    Private addin As IDTExtensibility2
    Private custom As Array = New Object() {}

    <STAThread>
    Sub Main()
        app = New MM.Application
        Dim major As String = app.Version.Split("."c)(0)
        Dim library As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "HostStandIn", "Library")
        IO.Directory.CreateDirectory(IO.Path.Combine(library, "Map Parts"))
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Mindjet\MindManager\" & major & "\Settings").SetValue("LocalLibraryDirectory", library)

        addin = CType(CreateObject("Task4Maps.Connect"), IDTExtensibility2)
        addin.OnConnection(app, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        addin.OnStartupComplete(custom)
        Console.WriteLine("host ready")

        Do
            Dim line As String = Console.ReadLine()
            If line Is Nothing OrElse line.Trim() = "quit" Then Exit Do
            Try
                RunCommand(line.Trim())
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message)
            End Try
            System.Windows.Forms.Application.DoEvents()
        Loop

        addin.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
        Console.WriteLine("host closed")
    End Sub

    Private Sub RunCommand(ByVal line As String)
        Dim cut As Integer = line.IndexOf(" "c)
        Dim verb As String = If(cut < 0, line, line.Substring(0, cut))
        Dim rest As String = If(cut < 0, "", line.Substring(cut + 1).Trim())
        Select Case verb
            Case ""
            Case "open"
                app.Documents.Open(IO.Path.GetFullPath(rest))
            Case "select"
                For Each t As MM.Topic In app.ActiveDocument.Range(MM.MmRange.mmRangeAllTopics)
                    If OneLine(t.Text) = rest Then
                        t.SelectOnly()
                        Return
                    End If
                Next
                Console.WriteLine("no topic: " & rest)
            Case "click"
                For Each c As MM.Command In app.Commands
                    If c.Name = rest Then
                        c.DoClick()
                        Return
                    End If
                Next
                Console.WriteLine("no command: " & rest)
            Case "set"
                SetField(rest)
            Case "show"
                Show()
            Case Else
                Console.WriteLine("commands: open <file>, select <topic text>, click <command name>, set <field> <value>, show, quit")
        End Select
    End Sub

    ''' <summary>The user's own edit of the selected topic, then the object-modified event (4).</summary>
    Private Sub SetField(ByVal rest As String)
        Dim cut As Integer = rest.IndexOf(" "c)
        Dim field As String = If(cut < 0, rest, rest.Substring(0, cut))
        Dim value As String = If(cut < 0, "", rest.Substring(cut + 1).Trim())
        Dim doc As MM.Document = app.ActiveDocument
        Dim t As MM.Topic = doc.Selection.PrimaryTopic
        Select Case field
            Case "text" : t.Text = value
            Case "due" : t.Task.DueDate = ParseDate(value)
            Case "start" : t.Task.StartDate = ParseDate(value)
            Case "complete" : t.Task.Complete = CInt(value)
            Case "priority" : t.Task.Priority = CType(CInt(value), MM.MmTaskPriority)
            Case Else
                Console.WriteLine("fields: text, due, start, complete, priority")
                Return
        End Select
        app.FireDocumentEvent(4, doc)
    End Sub

    Private Function ParseDate(ByVal value As String) As Date
        If value = "" OrElse value = "none" Then Return Nothing
        Return Date.ParseExact(value, "yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    Private Function OneLine(ByVal s As String) As String
        Return s.Replace(vbCrLf, " ").Replace(vbLf, " ").Replace(vbCr, " ")
    End Function

    ''' <summary>The active map (its last zoom, if any) as an indented tree, then every ribbon tab, group and command.</summary>
    Private Sub Show()
        Dim doc As MM.Document = app.ActiveDocument
        If doc Is Nothing Then
            Console.WriteLine("map: none")
        Else
            Console.WriteLine("map: " & doc.FullName)
            If doc.LastZoom <> 0 Then Console.WriteLine("zoom: " & doc.LastZoom.ToString())
            Dim selected As MM.Topic = doc.Selection.PrimaryTopic
            ShowTopic(XElement.Parse(doc.CentralTopic.Xml), 1, If(selected Is Nothing, "", selected.Guid))
        End If
        For Each tab As MM.RibbonTab In app.Ribbon.Tabs
            Console.WriteLine("tab " & tab.Caption)
            For Each group As MM.RibbonGroup In tab.Groups
                Console.WriteLine("  group " & group.Caption)
                ShowControls(group.GroupControls, "    ")
            Next
        Next
    End Sub

    ''' <summary>One line per topic, read from the topic's XML (the file form).</summary>
    Private Sub ShowTopic(ByVal el As XElement, ByVal depth As Integer, ByVal selectedGuid As String)
        Dim s As String = New String(" "c, depth * 2) & OneLine(CStr(el.Attribute("Text")))
        If CStr(el.Attribute("Guid")) = selectedGuid Then s &= " (selected)"
        For Each a As XElement In el.Elements("Attribute")
            If CStr(a.Attribute("Name")) = "Topic_Id" OrElse CStr(a.Attribute("Name")) = "a_Parked" Then
                s &= " " & CStr(a.Attribute("Name")) & "=" & CStr(a.Attribute("Value"))
            End If
        Next
        Dim task As XElement = el.Element("Task")
        If task IsNot Nothing Then
            s &= " due=" & CStr(task.Attribute("DueDate")).Replace("T00:00:00", "") &
                 " start=" & CStr(task.Attribute("StartDate")).Replace("T00:00:00", "") &
                 " complete=" & CStr(task.Attribute("Complete")) & " priority=" & CStr(task.Attribute("Priority"))
        End If
        If CStr(el.Attribute("Filtered")) = "True" Then s &= " hidden"
        For Each c As XElement In el.Elements("ControlStrip")
            s &= " strip=" & CStr(c.Attribute("Type"))
        Next
        For Each p As XElement In el.Elements("CustomProperty")
            s &= " [" & CStr(p.Attribute("Name")) & "=" & CStr(p.Attribute("Value")) & "]"
        Next
        If el.Attribute("FillColor") IsNot Nothing Then s &= " fill=" & CStr(el.Attribute("FillColor"))
        Console.WriteLine(s)
        For Each child As XElement In el.Elements("Topic")
            ShowTopic(child, depth + 1, selectedGuid)
        Next
    End Sub

    ''' <summary>Each command after its UpdateState (starting enabled, not checked).</summary>
    Private Sub ShowControls(ByVal controls As MM.Controls, ByVal indent As String)
        For Each ctl As MM.Control In controls
            If ctl.Command Is Nothing Then
                Console.WriteLine(indent & "---")
                Continue For
            End If
            Dim enabled As Boolean = True
            Dim checked As Boolean = False
            Dim state As String
            Try
                ctl.Command.DoUpdateState(enabled, checked)
                state = "enabled=" & enabled & " checked=" & checked
            Catch ex As Exception
                state = "state error: " & ex.GetType().Name & ": " & ex.Message
            End Try
            If Not ctl.Command.VisibleInRibbon Then state &= " hidden"
            Console.WriteLine(indent & ctl.Command.Name & " """ & ctl.Command.Caption & """ " & state)
            ShowControls(ctl.Controls, indent & "    ")
        Next
    End Sub
End Module
