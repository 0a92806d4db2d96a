' Stand-in of the commercial UI library (DevExpress.XtraBars): constructors the designer uses; bar display comes with the containers part.
Imports System.ComponentModel

Namespace Global.DevExpress.XtraBars
  Public Class LinkPersistInfo
    Public ReadOnly Property Item As BarItem
    Public ReadOnly Property BeginGroup As Boolean
    Public Sub New(item As BarItem, Optional beginGroup As Boolean = False)
      Me.Item = item : Me.BeginGroup = beginGroup
    End Sub
  End Class
  Partial Public Class BarItem
    Public Property Id As Integer
    Public Property Name As String
    Public Property Caption As String
    Public Property Visibility As BarItemVisibility = BarItemVisibility.Always
  End Class
  Partial Public Class BarButtonItem
    ''' <summary>Raises ItemClick, as a click on one of the item's links does.</summary>
    Public Sub PerformClick()
      RaiseEvent ItemClick(Me, New ItemClickEventArgs With {.Item = Me})
    End Sub
  End Class
  Partial Public Class ItemClickEventArgs
    Public Property Item As BarItem
    Public Property Link As Object
  End Class
  Partial Public Class BarManager
    Public Sub New()
    End Sub
    Public Sub New(container As IContainer)
      container.Add(Me)
    End Sub
  End Class
  Partial Public Class BarAndDockingController
    Public Sub New()
    End Sub
    Public Sub New(container As IContainer)
      container.Add(Me)
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraBars.Ribbon
  Partial Public Class RibbonControl
    Public ReadOnly Property ExpandCollapseItem As BarItem = New BarButtonItem()
    Public ReadOnly Property SearchEditItem As BarItem = New BarButtonItem()
  End Class
End Namespace
