Public Class IniTests

    ' GrabaINI writes through the kernel32 Declares and LeeINI reads back through them (both in
    ' module LorviVel, Upgrade/src/LorviVel.vb, served by stubs/kernel32): the value comes
    ' back whole, accents included, and a key that isn't there gives the default.
    <Fact>
    Public Sub GrabaINI_value_comes_back_through_LeeINI()
        Dim Archivo As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".ini")
        Try
            Global.Upgrade.LorviVel.GrabaINI(Archivo, "Movimiento", "Nombre", "José Núñez")
            Assert.Equal("José Núñez", Global.Upgrade.LorviVel.LeeINI(Archivo, "Movimiento", "Nombre", "-"))
            Assert.Equal("-", Global.Upgrade.LorviVel.LeeINI(Archivo, "Movimiento", "Foto", "-"))
        Finally
            File.Delete(Archivo)
        End Try
    End Sub

End Class
