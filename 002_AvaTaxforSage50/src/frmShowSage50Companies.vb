''' <summary>
''' Controls and layout for this form are set in its Designer partial class.
''' </summary>
Public Class frmShowSage50Companies

End Class
