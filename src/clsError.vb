''' <summary>
''' Reports an exception to the user and offers to mail it to support. FormatErrorText builds a
''' report from the exception, the VB Err number and the assembly details, then shows one of two
''' message boxes. On OK it passes the same subject and body to SendEmail, which posts through
''' late-bound CDO, and to OpenEmail, which opens a mailto link through ShellExecute. Cancel ends
''' the process.
''' </summary>
Class clsError
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Int32, ByVal lpOperation As String, ByVal lpFile As String,
                ByVal lpParameters As String, ByVal lpDirectory As String,
                ByVal nShowCmd As Int32) As Int32
    Private Const SW_SHOW As Short = 5

    Public Shared Sub FormatErrorText(ex As Exception, Optional ByVal sCustomMessage As String = "")
        ''Processes the error and displays a message to the end user

        Dim sMessage As String
        Dim sMailTo As String

        If sCustomMessage = "" Then
            ' Err.Number comes from the VB Err object, not from ex, so it reflects the last error
            ' VB recorded.
            sMessage = "Error Number: " & Str(Err.Number)
            sMessage = sMessage & vbCrLf & "Application Name: " & My.Application.Info.AssemblyName
        Else
            sMessage = sCustomMessage
        End If

        sMessage = sMessage & vbCrLf & "Exception Source: " & ex.Source
        sMessage = sMessage & vbCrLf & "Description: " & ex.ToString

        ' This number shows a not-responding warning and returns without offering a report.
        If Err.Number = -2147418111 Then
            MessageBox.Show("AutoCAD is not responding!" & vbCrLf &
                            "Please verify if AutoCAD is waiting for a user input, and then try again.",
                            "Attention!",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Exit Sub
        End If
        If MessageBox.Show(
                    "Error description: " & ex.Message & vbCrLf & vbCrLf &
                    "Please notify us now about this error to help improve the software." & vbCrLf &
                    "An e-mail will be automatically created." & vbCrLf & vbCrLf &
                    "(Cancel button will exit the application.)",
                    "Unexpected error",
                    MessageBoxButtons.OKCancel,
                    MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
            sMailTo = "support@vendor.example"
            ' Both delivery routes run one after the other with the same content, and their
            ' results are ignored; for version 2.5.101 the subject ends in ~ Ver.2.5.101, leaving
            ' out the revision.
            SendEmail(sMailTo, "Unexpected error, " & My.Application.Info.Title & " ~ Ver." & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString, sMessage & vbCrLf & "Clicks " & CiteClickuri.ToString)
            OpenEmail(sMailTo, "Unexpected error, " & My.Application.Info.Title & " ~ Ver." & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString, sMessage & vbCrLf & "Clicks " & CiteClickuri.ToString)
        Else
            End
        End If
    End Sub
    ''' <summary>
    ''' Returns False if ShellExecute returns an error code (32 or less) or anything throws.
    ''' </summary>
    Public Shared Function OpenEmail(Optional ByVal sTo As String = "", Optional ByRef Subject As String = "", Optional ByRef Body As String = "") As Boolean
        ''Standard Mailto Header:   "mailto:<email address>?subject=We%20get%20mail&body=Received%20some%20mail%20today."
        Dim sMailToString As String
        Dim lRet As Int32

        Try
            If sTo = "" Then
                sTo = "support@vendor.example"
            End If

            sMailToString = sTo

            ' The check is case-insensitive, so an address that already starts with mailto: is not
            ' prefixed twice.
            If Not LCase(sMailToString).StartsWith("mailto:") Then
                sMailToString = "mailto:" + sMailToString
            End If

            If Len(Subject) > 0 Then
                sMailToString = sMailToString & "?subject=" & Uri.EscapeDataString(Subject)
            End If

            If Len(Body) > 0 Then
                ' The body joins with ? when there is no subject and with & otherwise, so x with
                ' subject Hi there and body ok gives mailto:x?subject=Hi%20there&body=ok.
                sMailToString = sMailToString & IIf(Subject = "", "?", "&")
                sMailToString = sMailToString & "body=" & Uri.EscapeDataString(Body)
            End If

            ' Window handle 0 means no owner window; the open verb hands the mailto URI to the
            ' system's registered mail handler.
            lRet = ShellExecute(0, "open", sMailToString, Nothing, Nothing, SW_SHOW)
            Return (lRet > 32)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function SendEmail(Optional ByVal sTo As String = "", Optional ByVal sSubject As String = "", Optional ByVal sMessage As String = "") As Boolean
        Dim sndMail As Object

        Try
            ' This is a late-bound COM object; a missing CDO class, or any failed property set or
            ' Send, lands in the Catch and returns False.
            sndMail = CreateObject("CDO.Message")
            sndMail.Subject = sSubject

            ' The default recipient here differs from the one OpenEmail uses.
            If sTo = "" Then
                sTo = "sales@vendor.example"
            End If
            sndMail.To = sTo
            sndMail.TextBody = sMessage
            sndMail.Send()
            sndMail = Nothing
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
