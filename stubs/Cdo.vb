' Stand-in for CDO's Message, which these machines lack: Send delivers the message as a file into a
' pickup folder on this machine, as CDO does without a mail server. The folder is the one named by
' CDO_PICKUP_DIRECTORY, else MailPickup in the user's home folder.
Imports System.IO
Imports System.Net.Mail
Imports System.Runtime.InteropServices

Namespace CDO

    <ProgId("CDO.Message")>
    Public Class Message
        Public Property Subject As String
        Public Property [To] As String
        Public Property TextBody As String

        Public Sub Send()
            Dim sFolder As String = Environment.GetEnvironmentVariable("CDO_PICKUP_DIRECTORY")
            If String.IsNullOrEmpty(sFolder) Then sFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "MailPickup")
            Directory.CreateDirectory(sFolder)
            Using oClient As New SmtpClient() With {.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, .PickupDirectoryLocation = sFolder}
                oClient.Send(New MailMessage(Environment.UserName & "@" & Environment.MachineName, [To], Subject, TextBody))
            End Using
        End Sub
    End Class

End Namespace
