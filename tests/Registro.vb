' The settings key that SQLBk reads and writes, emptied before each test.
Module Registro
    Public Const Clave As String = "HKEY_CURRENT_USER\Software\QS_SQLBk"

    Public Sub Limpia()
        Registry.CurrentUser.DeleteSubKeyTree("Software\QS_SQLBk", False)
    End Sub

    Public Function Lee(ByVal Nombre As String) As Object
        Return Registry.GetValue(Clave, Nombre, Nothing)
    End Function
End Module
