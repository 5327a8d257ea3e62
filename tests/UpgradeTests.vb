Imports System.Data
Imports Upgrade.My.MyProject

''' <summary>
''' The Upgrade tool, started as its start does: Upgrade1, the default instance, on the
''' installation in the working folder. Each runs in a process of its own (En_Proceso): Upgrade2
''' ends the program when the login fails.
''' </summary>
Public Class UpgradeTests

    <Fact>
    Public Sub Upgrade1_captions_and_Upgrade2_converts_an_old_database_after_a_level_0_login()
        Nueva_Carpeta()
        En_Proceso("Tests.UpgradeTests.Convertir")
    End Sub

    ''' <summary>
    ''' An old CT3000 database: softsys's tables with their columns without the "x", operator 0 with
    ''' code "000", a site, two doors and a cardholder. Upgrade1 shows its captions, with Export off;
    ''' Convert opens Upgrade2, which first names a missing source and gets its message, then the old
    ''' database and "Norte"; operator 0 logs in and the rows land in Jalnotor+Data_Norte.
    ''' </summary>
    Public Shared Sub Convertir()
        Preparar_Base()
        For Each T As DataRow In Tabla("softsys.mdb", "Select Tabla, group_concat('[' || substr(Campo, 2) || '] ' || case Tipo when 7 then 'double' when 8 then 'date' else 'text' end, ', ') as Campos from FTablas group by Tabla").Rows
            Ejecutar("ct3000.mdb", "Create table " & CStr(T!Tabla) & " (" & CStr(T!Campos) & ")")
        Next
        Ejecutar("ct3000.mdb", "Insert into FUser (Number, Pwd, Lebel, Name) values (0, '" & Upgrade.LorviVel.Encriptar("000") & "', '" & Upgrade.LorviVel.Encriptar("0") & "', 'Jefe')")
        Ejecutar("ct3000.mdb", "Insert into FSites (Site, Name, CodC, CodS) values (2, 'Norte', '4321', '12345678')")
        Ejecutar("ct3000.mdb", "Insert into FDoor (Site, Door, Description, Type, Protection) values (2, 1, 'Entrada', '101', '110'), (2, 3, 'Salida', '011', '001')")
        Ejecutar("ct3000.mdb", "Insert into FTag (Tag, Name) values (7, 'Ana Ruiz')")

        Dim Principal As Upgrade.Upgrade1 = Forms.Upgrade1
        Dim Origenes As New Queue(Of String)({"falta.mdb", "ct3000.mdb"})
        Using Guia As New Conductor(Function(F)
                                        If TypeOf F Is Upgrade.Ctrl002 Then
                                            CType(F, Upgrade.Ctrl002).txtPassword.Text = "000"
                                            CType(F, Upgrade.Ctrl002).cmdOK.PerformClick()
                                            Return True
                                        End If
                                        Dim Conversion As Upgrade.Upgrade2 = TryCast(F, Upgrade.Upgrade2)
                                        If Conversion Is Nothing Then Return False
                                        Conversion.TextBox1.Text = Origenes.Dequeue()
                                        Conversion.TextBox2.Text = "Norte"
                                        Conversion.Command1.PerformClick()
                                        Return Origenes.Count = 0
                                    End Function)
            Principal.Show()
            Assert.Equal("Ayuda", Principal.lblBoton3.Text)
            Assert.False(Principal.cmdExportar.Enabled)
            Principal.cmdConvertir.PerformClick()
            Assert.Equal({"La base de datos no existe.", "Conversión terminada."}, Guia.Mensajes)
        End Using
        Assert.True(Principal.cmdExportar.Enabled)
        Dim Nueva As String = Path.Combine("Jalnotor+Data_Norte", "DatsysNet.mdb")
        Assert.Equal("2|1|Entrada|101|110 2|3|Salida|011|001", String.Join(" ", Tabla(Nueva, "Select xSite, xDoor, xDescription, xType, xProtection from FDoor order by xDoor").Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", R.ItemArray))))
        Assert.Equal("Ana Ruiz", Tabla(Nueva, "Select xName from FTag where xTag = 7").Rows(0)(0))
        Assert.Equal("Norte", Tabla(Nueva, "Select xName from FSites where xSite = 2").Rows(0)(0))
        Principal.Close()
    End Sub

    <Fact>
    Public Sub Upgrade3_writes_each_doors_type_and_protection_into_the_panels_block_5()
        Nueva_Carpeta()
        En_Proceso("Tests.UpgradeTests.Exportar")
        En_Proceso("Tests.UpgradeTests.Exportar_Sin_Respuesta")
    End Sub

    ''' <summary>
    ''' Doors 1 and 3 of site 1, on the panel stand-in; Upgrade3, opened as Upgrade1's Export opens
    ''' it, on this installation's database: block 5 then holds door n's byte at n + 1, protection in
    ''' bits 6-4 and type in bits 2-0, 0 for a door without a row, and the rest of the block as it was.
    ''' </summary>
    Public Shared Sub Exportar()
        Preparar_Base()
        Ejecutar("DatsysNet.mdb", "Insert into FDoor (xSite, xDoor, xType, xProtection) values (1, 1, '101', '110'), (1, 3, '011', '001')")
        Using Central As New CentralSimulada
            LorviVel.LorviVel.SW_CONECTADO = True
            Dim Antes As String = ""
            LorviVel.LorviVelF.Leer_Bloque(1, 5, Antes)
            Assert.Equal({"Conversión terminada."}, Exportar_Puertas())
            ' Upgrade3 sends its frames without waiting for an answer: the panel has the block a moment later.
            Dim Bloque As String = ""
            Esperar(Function()
                        LorviVel.LorviVelF.Leer_Bloque(1, 5, Bloque)
                        Return Bloque <> Antes
                    End Function, 5)
            Assert.Equal({&H65, 0, &H13}, Bloque.Substring(1, 3).Select(Function(C) Asc(C)))
            Assert.Equal(Antes.Remove(1, 31), Bloque.Remove(1, 31))
        End Using
    End Sub

    ''' <summary>
    ''' The same export to a panel that takes the connection and never answers: the read of block 5
    ''' gives up, and the export ends in the error messages instead of hanging.
    ''' </summary>
    Public Shared Sub Exportar_Sin_Respuesta()
        Preparar_Base()
        Dim Muda As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Muda.Start()
        Ejecutar("DatsysNet.mdb", "Update FSites set xIP = '127.0.0.1', xPortIP = " & CType(Muda.LocalEndpoint, Net.IPEndPoint).Port & ", xCodS = '" & CentralSimulada.CODIGO_SITIO & "', xCodC = '" & CentralSimulada.CODIGO_CENTRAL & "' where xSite = 1")
        Ejecutar("DatsysNet.mdb", "Update FConfig set xText1 = 'IP' where xCode = 105")
        Dim Mensajes As List(Of String) = Exportar_Puertas()
        Assert.Equal(LorviVel.LorviVel.Mensaje("Ctrl032", 58), Mensajes.First())
        Assert.DoesNotContain("Conversión terminada.", Mensajes)
        Muda.Stop()
    End Sub

    ''' <summary>Upgrade3, opened as Upgrade1's Export opens it, run on this installation's database; its messages.</summary>
    Private Shared Function Exportar_Puertas() As List(Of String)
        Using Guia As New Conductor(Function(F)
                                        Dim Puertas As Upgrade.Upgrade3 = TryCast(F, Upgrade.Upgrade3)
                                        If Puertas Is Nothing Then Return False
                                        Puertas.TextBox1.Text = "DatsysNet.mdb"
                                        Puertas.Command1.PerformClick()
                                        Puertas.Close()
                                        Return True
                                    End Function)
            Forms.Upgrade1.Show()
            Call New Upgrade.Upgrade3().ShowDialog()
            Return Guia.Mensajes
        End Using
    End Function

End Class
