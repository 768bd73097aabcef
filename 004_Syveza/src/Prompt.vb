''' <summary>
''' HideModuleName lets callers write am without the Prompt prefix. am rejects any null argument,
''' then shows an InputBox with Response as the default text and returns what the user enters.
''' </summary>
<HideModuleName()>
Public Module Prompt
    Function am(ByVal Message As String, ByVal Title As String, ByVal Response As String) As String
        If Message Is Nothing Then Throw New ArgumentNullException("Message", "41F62FE75BF7584AA27481EE09B9E50A")
        If Title Is Nothing Then Throw New ArgumentNullException("Title", "ED0602612A07D244BA96EFBB044204A9")
        If Response Is Nothing Then Throw New ArgumentNullException("Response", "4B36BDAAF80B3E4F94AB369DE8C72F0D")
        Return InputBox(Message, Title, Response)
    End Function
End Module
