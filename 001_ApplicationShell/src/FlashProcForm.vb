''' <summary>
''' The program's tray process form: BTPhone's ProcForm, in the place My.Forms gives it.
''' </summary>
Public Class FlashProcForm
    Inherits BTPhone.ProcForm
End Class
