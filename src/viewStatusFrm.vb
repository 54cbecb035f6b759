''' <summary>
''' A form that declares no members; mainFrm's View Website item opens it.
''' </summary>
Public Class viewStatusFrm

End Class
