' What the menu hands to the screen it opens.
Public Module DLLModule

    ' The voucher type (PUR, PRT, ...), the menu entry's name and a document to open at once.
    Public sFormpara As String = ""
    Public sMenudesc As String = ""
    Public sLinkDoc As String = ""
    ' Rights on the screen: add, edit, delete, print, each "1" or "0".
    Public sAccess As String = ""
    ' The folder that holds the screens' assemblies.
    Public sComponentPath As String = ""

End Module
