''' <summary>
''' Hands files to the desktop's mail program.
''' </summary>
Public Module ShareService

    ''' <summary>
    ''' Opens a new message in the mail program, through its automation object, with the file
    ''' attached and the text as its body.
    ''' </summary>
    Public Sub SendEmail(ByVal filePath As String, ByVal text As String)
        Dim mailProgram As Object = CreateObject("Outlook.Application")
        Dim message As Object = mailProgram.CreateItem(0)
        message.Attachments.Add(filePath)
        message.Body = text
        message.Display()
    End Sub

End Module
