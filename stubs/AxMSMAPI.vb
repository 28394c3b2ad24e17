' Stand-in for the MAPI mail controls (AxMSMAPI): a plain replacement of the mail system; Send writes the
' message and a copy of its attachment to an outbox folder (RECONCILIATION_OUTBOX, default <temp>/outbox).

Namespace AxMSMAPI

    Public Class AxMAPISession
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property SessionID As Integer

        Public Sub New()
            Visible = False
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' In this stub SignOn reaches no mail system and shows no logon dialog; it only sets a
        ''' positive SessionID, unlike the MAPI control, which logs on to the mail system.
        ''' </summary>
        Public Sub SignOn()
            If SessionID = 0 Then SessionID = Environment.TickCount And &H7FFFFFFF Or 1
        End Sub
        Public Sub SignOff()
            SessionID = 0
        End Sub
    End Class

    Public Class AxMAPIMessages
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property SessionID As Integer
        Public Property RecipAddress As String = ""
        Public Property MsgSubject As String = ""
        Public Property MsgNoteText As String = ""
        Public Property AttachmentPathName As String = ""

        Public Sub New()
            Visible = False
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' Starts a new message.
        Public Sub Compose()
            RecipAddress = "" : MsgSubject = "" : MsgNoteText = "" : AttachmentPathName = ""
        End Sub

        ''' <summary>
        ''' vDialog is ignored, so no send dialog ever appears.
        ''' </summary>
        Public Sub Send(Optional vDialog As Object = Nothing)
            If SessionID = 0 Then Throw New InvalidOperationException("Not signed on")
            If String.IsNullOrEmpty(RecipAddress) Then Throw New InvalidOperationException("No recipient")
            Dim dir = Environment.GetEnvironmentVariable("RECONCILIATION_OUTBOX")
            If String.IsNullOrEmpty(dir) Then dir = Path.Combine(Path.GetTempPath(), "outbox")
            Directory.CreateDirectory(dir)
            Dim stamp = DateTime.Now.ToString("yyyyMMdd-HHmmss-fff"), att = If(String.IsNullOrEmpty(AttachmentPathName), "", Path.GetFileName(AttachmentPathName))
            File.WriteAllText(Path.Combine(dir, stamp & ".txt"), "To: " & RecipAddress & vbCrLf & "Subject: " & MsgSubject & vbCrLf &
                "Attachment: " & att & vbCrLf & vbCrLf & MsgNoteText)
            If att <> "" Then File.Copy(AttachmentPathName, Path.Combine(dir, stamp & "-" & att))
        End Sub
    End Class
End Namespace
