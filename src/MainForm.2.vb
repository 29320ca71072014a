Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

	'返回按钮

End Class
