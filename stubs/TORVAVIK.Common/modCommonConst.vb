' Stand-in for the TORVAVIK.Common constants module of the outside TORVAVIK library
' (written from its callers in src/; the library itself can't be had).
Option Explicit On

Namespace Global.TORVAVIK.Common

    ''' <summary>
    ''' Constants used unqualified by the program (modBaseFunction.vb, modBaseFunction.SheetsAndUtilities.vb).
    ''' They must be Const: NUM_I_NEGATIVE_ONE is an Optional parameter default.
    ''' </summary>
    Public Module modCommonConst
        Public Const C_TRUE As Boolean = True
        Public Const C_FALSE As Boolean = False
        Public Const NUM_I_ZERO As Integer = 0
        Public Const NUM_I_ONE As Integer = 1
        Public Const NUM_I_NEGATIVE_ONE As Integer = -1
    End Module

End Namespace
