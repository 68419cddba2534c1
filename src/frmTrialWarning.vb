''' <summary>
''' Checks a five-part activation key typed into five text boxes and, if it passes, stores the key
''' in the application settings and ends trial mode. Each box hands focus to the next once it
''' reaches its segment length (2, 3, 5, 5, 5). Filling the last box runs ValidateKey on the
''' dash-joined key, which enables or disables the Activate button. ValidateKey matches the key
''' against a pattern one character at a time, then requires a digit checksum.
''' </summary>
Class frmTrialWarning

    Private Sub TXT1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT1.TextChanged
        ' Focus moves on only when the length is exactly 2, so pasting longer text leaves focus
        ' here.
        If Len(TXT1.Text) = 2 Then
            TXT2.Focus()
        End If
    End Sub
    Private Sub TXT2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT2.TextChanged
        If Len(TXT2.Text) = 3 Then
            TXT3.Focus()
        End If
    End Sub
    Private Sub TXT3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT3.TextChanged
        If Len(TXT3.Text) = 5 Then
            TXT4.Focus()
        End If
    End Sub
    Private Sub TXT4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT4.TextChanged
        If Len(TXT4.Text) = 5 Then
            TXT5.Focus()
        End If
    End Sub
    Private Sub TXT5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT5.TextChanged
        If Len(TXT5.Text) = 5 Then
            ' TXT3 and TXT4 must match TXT5's length of 5, so the joined key has 24 characters,
            ' the same length as the pattern.
            If Len(TXT1.Text) = 2 And Len(TXT2.Text) = 3 And Len(TXT3.Text) = Len(TXT4.Text) And Len(TXT4.Text) = Len(TXT5.Text) Then
                Dim enteredKey As String = TXT1.Text & "-" & TXT2.Text & "-" & TXT3.Text & "-" & TXT4.Text & "-" & TXT5.Text
                If ValidateKey(enteredKey) Then
                    btnActivate.Enabled = True
                Else
                    MsgBox("There is a problem with the activation code you entered!" & vbLf & "Please check the code carefully and try again." & vbLf & "NOTE: The activation key is not case sensitive.", MsgBoxStyle.Critical, "Activation Code Error!")
                    ' Disabling the button here stops a key that was valid earlier from staying
                    ' activatable after a later edit.
                    btnActivate.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only if every position fits the pattern and the checksum holds, and returns
    ''' False at the first mismatch.
    ''' </summary>
    Public Shared Function ValidateKey(ByVal key As String) As Boolean
        Dim validateString As String = "TM-M01-^^^^^-#%#%%-??%#%"
        Dim flagArray As New List(Of Integer)
        ' A key of the wrong length is rejected before any position is read, so Mid never reads
        ' past the end of the key.
        If Len(validateString) <> Len(key) Then
            Return False
        Else
            For i = 1 To Len(validateString)
                Dim checkChar As String = Mid(key, i, 1)
                Dim validateChar As String = Mid(validateString, i, 1)

                Select Case validateChar
                    Case "^"
                        ' Lowercasing first lets a letter of either case pass.
                        checkChar = LCase(checkChar)
                        If checkChar = "a" Or checkChar = "b" Or checkChar = "c" Or checkChar = "d" Or checkChar = "e" Or checkChar = "f" Or checkChar = "g" Or checkChar = "h" Or checkChar = "i" Or checkChar = "j" Or checkChar = "k" Or checkChar = "l" Or checkChar = "m" Or checkChar = "n" Or checkChar = "o" Or checkChar = "p" Or checkChar = "q" Or checkChar = "r" Or checkChar = "s" Or checkChar = "t" Or checkChar = "u" Or checkChar = "v" Or checkChar = "w" Or checkChar = "x" Or checkChar = "y" Or checkChar = "z" Then

                        Else
                            Return False
                        End If

                    ' Only digits in '%' positions are added to the checksum. Digits in '#'
                    ' positions are checked but not summed.
                    Case "%"
                        If InStr("0123456789", checkChar) > 0 Then
                            flagArray.Add(CInt(checkChar))
                        Else
                            Return False
                        End If
                    Case "#"
                        If checkChar = "1" Or checkChar = "2" Or checkChar = "3" Or checkChar = "4" Or checkChar = "5" Or checkChar = "6" Or checkChar = "7" Or checkChar = "8" Or checkChar = "9" Or checkChar = "0" Then

                        Else
                            Return False
                        End If

                    ' A '?' position accepts any character except a space.
                    Case "?"
                        If checkChar = " " Then
                            Return False
                        End If

                    Case Else
                        ' Literal pattern characters, dashes included, must match with case
                        ' ignored.
                        If LCase(checkChar) = LCase(validateChar) Then
                        Else
                            Return False
                        End If
                End Select
            Next

            'Now for the aspredined checksum
            Dim total As Integer = 0
            For Each thisInt As Integer In flagArray
                total += thisInt
            Next
            ' The key passes only when the summed digits are a multiple of 7. A total of 14 gives
            ' 2, which equals Int(2). A total of 15 gives about 2.14 against Int 2, so it fails.
            If Int(total / 7) <> (total / 7) Then
                Return False
            Else
                Return True
            End If

        End If


    End Function
    Private Sub btaActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click

        Dim entered As String = TXT1.Text & "-" & TXT2.Text & "-" & TXT3.Text & "-" & TXT4.Text & "-" & TXT5.Text
        ' The key is rebuilt and checked again here, so activation does not rely on the button
        ' state alone.
        If ValidateKey(entered) Then
            ' The key is saved to settings and appStatusTrial is cleared before the form closes.
            ' The confirmation message appears after the form is gone.
            My.Settings.LicenceKey = entered
            appStatusTrial = False
            My.Settings.Save()
            Me.Close()
            MsgBox("Your activation code has been accepted." & vbCrLf & "Task4Maps will be activated when you retart MindManager.", MsgBoxStyle.OkOnly, "Task4Maps Activation Successful!")
        Else
            MsgBox("There is a problem with the activation code you entered!" & vbLf & "Please check the code carefully and try again." & vbLf & "NOTE: The activation key is not case sensitive.", MsgBoxStyle.Critical, "Activation Code Error!")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing without saving leaves any stored key unchanged.
        Me.Close()
    End Sub

    Private Sub btnGetCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetCode.Click
        ' Opens the page through the shell, which normally uses the default browser.
        Process.Start("http://www.vendor.example/task4maps/")
    End Sub
End Class
