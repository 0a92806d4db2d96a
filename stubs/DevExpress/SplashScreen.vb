' Stand-in of the commercial UI library (DevExpress.* namespaces) for the SysaNex screens: splash/wait screens (declarations).
' Declared members that only the designer sets simply hold their value; behaviour lives in the Partial parts beside this file.

Namespace Global.DevExpress.XtraSplashScreen
  Public Enum ParentType
    [UserControl]
  End Enum
  Public Enum WaitAnimationType
    [Line]
  End Enum
End Namespace
