' Stand-in of the commercial UI library (DevExpress.* namespaces) for the SysaNex screens: tab control (declarations).
' Declared members that only the designer sets simply hold their value; behaviour lives in the Partial parts beside this file.

Namespace Global.DevExpress.XtraTab
  Partial Public Class TabPageChangedEventArgs
    Inherits System.EventArgs
    Public Property [Page] As DevExpress.XtraTab.XtraTabPage
  End Class
  Partial Public Class XtraTabControl
    Inherits System.Windows.Forms.TabControl
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public Shadows Property [BorderStyle] As DevExpress.XtraEditors.Controls.BorderStyles
    Public Property [BorderStylePage] As DevExpress.XtraEditors.Controls.BorderStyles
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
    Public Property [PaintStyleName] As String
  End Class
  Partial Public Class XtraTabPage
    Inherits System.Windows.Forms.TabPage
  End Class
  Public Enum TabHeaderLocation
    [Top]
    [Left]
    [Right]
    [Bottom]
  End Enum
End Namespace
