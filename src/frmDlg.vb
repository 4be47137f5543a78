''' <summary>Delegaţi: the delegates of the expediţie field; frmLista does the list's work. There is no print form.</summary>
Public Class frmDlg
End Class
