Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Stand-in for the desktop mail program's automation object, which ShareService.SendEmail makes
''' with CreateObject("Outlook.Application"). It has only the members the program calls:
''' CreateItem, and on the new message Attachments.Add, Body and Display. Display keeps the message
''' in a folder of its own under Folder: each attachment's bytes under the attachment's file name,
''' and the body in Body.txt. Under Mono, CreateObject finds this class by its ProgId in a DLL beside
''' the exe.
''' </summary>
<ProgId("Outlook.Application"), ComVisible(True)>
Public Class MailApplication

    ''' <summary>
    ''' The folder that keeps the messages: MailClientStandIn in the temp folder.
    ''' </summary>
    Public Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "MailClientStandIn")

    ''' <summary>
    ''' Returns a new, empty message; the item type (0, a mail message) is the only kind made.
    ''' </summary>
    Public Function CreateItem(ByVal itemType As Integer) As MailItem
        Return New MailItem()
    End Function

End Class

''' <summary>
''' A message being written.
''' </summary>
<ComVisible(True)>
Public Class MailItem

    Private ReadOnly m_Attachments As New Attachments()

    Public ReadOnly Property Attachments As Attachments
        Get
            Return m_Attachments
        End Get
    End Property

    Public Property Body As String = String.Empty

    ''' <summary>
    ''' Where the mail program shows the message to the user, the stand-in keeps it in a new
    ''' folder under MailApplication.Folder and names that folder on the console.
    ''' </summary>
    Public Sub Display()
        Dim messageFolder As String = Path.Combine(MailApplication.Folder, DateTime.Now.ToString("yyyyMMdd-HHmmss-fffffff"))
        Directory.CreateDirectory(messageFolder)
        For Each attachment As KeyValuePair(Of String, Byte()) In m_Attachments.Files
            File.WriteAllBytes(Path.Combine(messageFolder, attachment.Key), attachment.Value)
        Next
        File.WriteAllText(Path.Combine(messageFolder, "Body.txt"), Body)
        Console.WriteLine("Mail program stand-in: message kept in " & messageFolder)
    End Sub

End Class

''' <summary>
''' The files attached to a message.
''' </summary>
<ComVisible(True)>
Public Class Attachments

    Friend ReadOnly Files As New List(Of KeyValuePair(Of String, Byte()))

    ''' <summary>
    ''' Reads the file at once, as the mail program does, so the caller may delete it afterwards.
    ''' </summary>
    Public Sub Add(ByVal source As String)
        Files.Add(New KeyValuePair(Of String, Byte())(Path.GetFileName(source), File.ReadAllBytes(source)))
    End Sub

End Class
