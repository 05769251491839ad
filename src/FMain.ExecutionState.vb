' Holds a private flag enumeration on the main form whose three values are distinct single bits
' that can be combined.
Partial Public Class FMain

    Inherits System.Windows.Forms.Form

#Region " 変数、定数宣言 "
    Private Enum EXECUTION_STATE As Integer
        ES_SYSTEM_REQUIRED = &H1
        ES_DISPLAY_REQUIRED = &H2
        ES_CONTINUOUS = &H80000000
    End Enum

#End Region

End Class
