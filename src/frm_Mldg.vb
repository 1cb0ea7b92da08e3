''' <summary>
''' Declares the frm_Mldg class with an empty body and no members.
''' </summary>
Public Class frm_Mldg

End Class
