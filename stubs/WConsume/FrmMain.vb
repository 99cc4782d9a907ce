' Stand-in for WConsume.FrmMain of the maker's WConsume module: the main form the client opens
' (frmMain.Menus.vb's WConsume handler, which no menu reaches), as a plain form.

Public Class FrmMain
    Inherits Form
End Class
