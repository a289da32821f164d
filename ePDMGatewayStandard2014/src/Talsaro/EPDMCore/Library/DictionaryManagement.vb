Namespace Talsaro.EPDMCore.Library

    ''' <summary>
    ''' The name under which clmyCAD, clPDM and the add-in reach the vault dictionary wrapper; it is
    ''' Talsaro.EPDM.Library.DictionaryManagement.
    ''' </summary>
    Public Class DictionaryManagement
        Inherits Talsaro.EPDM.Library.DictionaryManagement

        Sub New(ByRef r_iedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByVal v_sDictionaryName As String, Optional ByVal v_bCreate As Boolean = True)
            MyBase.New(r_iedmVault, v_sDictionaryName, v_bCreate)
        End Sub

    End Class

End Namespace
