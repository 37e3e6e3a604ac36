''' <summary>
''' Lists each DeBugData item in ListBox1 when the form loads.
''' </summary>
Public Class FrmDbg
    Private Sub FrmDbg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        On Error Resume Next

        For i = 0 To UBound(DeBugData)
            ListBox1.Items.Add(DeBugData(i))
        Next

    End Sub
End Class
