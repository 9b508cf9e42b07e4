' Stand-in for the print button of Mono's print preview, which only writes "do print here" to
' the console there. Built into the program on machines that are not Windows, it prints the
' previewed document on the default printer, as the preview's print button does on Windows.
' Mono's preview leaves its own print controller on the document, so a standard one is set first.
Partial Class Form2
    Private Sub PreviewPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each child As Control In PrintPreviewDialog1.Controls
            If TypeOf child Is ToolBar Then AddHandler CType(child, ToolBar).ButtonClick, AddressOf PreviewToolBar_ButtonClick
        Next
    End Sub

    Private Sub PreviewToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs)
        If e.Button Is CType(sender, ToolBar).Buttons(0) Then
            PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
            PrintPreviewDialog1.Document.Print()
        End If
    End Sub
End Class
