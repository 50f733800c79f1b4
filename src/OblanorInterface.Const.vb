Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface

#Region "Costanti"

    ' libreria nativa del kernel (32 e 64 bit) e sua convenzione di chiamata (quella delle Declare)
    Private Const C_sDllEgn As String = "BelriZo32.dll"
    Private Const C_sDllEgn64 As String = "BelriZo64.dll"
    Private Const C_nCallConv As CallingConvention = CallingConvention.Winapi

    ' tolleranze e valore "infinito" (estremi di un box vuoto)
    Public Const EPS_ZERO As Double = 0.00000001
    Public Const EPS_SMALL As Double = 0.001
    Public Const INFINITO As Double = 1.0E+30

    ' identificativi speciali del DB geometrico
    Public Const GDB_ID_NULL As Integer = GDB_ID.NULL
    Public Const GDB_ID_DB As Integer = GDB_ID.ROOT

#End Region

End Module
