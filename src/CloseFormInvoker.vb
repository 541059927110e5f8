''' <summary>Runs a form's closing on the thread that owns the form (frmAuth's worker uses it).</summary>
Public Delegate Sub CloseFormInvoker()
