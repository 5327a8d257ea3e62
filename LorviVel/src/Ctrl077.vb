''' <summary>
''' Loads the tag table (plate and ID per tag number) from the database and sends it to each door
''' reader whose xLecSN is 'S', one reader at a time. For each reader it pings the address, builds a
''' key prefix once, then sends 750 blocks of four tag entries through Grabar_Datos_Lector, for 3000
''' slots in total. The progress bar and the two status labels track the door and the block number.
''' The buttons are disabled during the run and enabled again on both the normal and the error path.
''' DefInstance keeps one shared instance of the form and creates a new one when it is missing or
''' disposed.
''' </summary>
Friend Class Ctrl077
    Inherits System.Windows.Forms.Form
    Private Shared m_vb6FormDefInstance As Ctrl077
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Creates the instance lazily, and creates it again after the form was closed and disposed.
    ''' m_InitializingDefInstance is True only while the constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl077
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl077()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl077)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    Private SwCancelar As Boolean
    Private SwProceso As String
    Private SwError As Boolean
    Private Sub Ctrl077_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub Ctrl077_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The caption comes from the form's own name. The tooltips and the frame text reuse the
        ' entries of the Ctrl011 section.
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        ToolTip1.SetToolTip(Command1, Cargar_Idioma("Ctrl011", "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma("Ctrl011", "Command2"))
        Estado.Text = ""
        Estado2.Text = ""
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        Frame1.Text = Cargar_Idioma("Ctrl011", "Frame1")
        Barra.Visible = False
    End Sub

    Public Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Exportar_Matriculas()
    End Sub

    ''' <summary>
    ''' Sets SwCancelar, which Iniciar_Etiquetas clears again.
    ''' </summary>
    Private Sub Cancelar_Proceso()
        SwCancelar = True
    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Puts the bar back to a range of 0 to 100. Value is set after Minimum and Maximum, so 0
    ''' always lies inside the range.
    ''' </summary>
    Private Sub Iniciar_Etiquetas()
        Barra.Maximum = 100
        Barra.Minimum = 0
        Estado.Text = ""
        Estado2.Text = ""
        Barra.Value = 0
        ToolTip1.SetToolTip(Command1, Mensaje("Ctrl011", 7))
        SwCancelar = False
    End Sub
    ''' <summary>
    ''' Runs the whole export. Any runtime error, such as a tag number above 3000 or an IP text that
    ''' cannot be parsed, jumps to xError.
    ''' </summary>
    Private Sub Exportar_Matriculas()
        Dim Cn As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DataAdapterGrupos As New OleDb.OleDbDataAdapter
        Dim dataSetGrupos As New System.Data.DataSet
        Dim DataAdapterEnlaces As New OleDb.OleDbDataAdapter
        Dim dataSetEnlaces As New System.Data.DataSet
        Dim a As Integer
        Dim c As Integer
        Dim Reg01 As String
        Dim Reg02 As String
        ' This local SwError hides the field of the same name, so the field is never changed here.
        Dim SwError As Boolean
        Dim TextoLinea As String
        Dim b As Integer
        Dim j As Integer
        Dim GrupoDecimales(4), GrupoCaracter(4) As String
        Dim v1 As Integer
        Dim V_Matricula() As String = New String(3000) {}
        Dim V_ID() As String = New String(3000) {}
        Dim Env As String
        Dim DirIpF As String
        Dim xCLave, CodClave, SQLenlaces As String
        Dim PinP As New System.Net.NetworkInformation.Ping
        Dim ResultadoP As System.Net.NetworkInformation.PingReply
        Dim InicioBitCode As String
        Dim BitsCode As String
        Dim CodigoHex As String
        On Error GoTo xError
        ' DoEvents runs inside the loops, so the buttons are disabled to keep a second click from
        ' starting the export again.
        Deshabilitar_Botones()
        Leyenda1_Exportar = ""
        Leyenda2_Exportar = ""
        Cn.Open()
        SwError = False
        ' Slot 0 is not used. Slots 1 to 3000 are reset, so a tag missing from FTag is sent with
        ' an empty plate and the default ID text.
        For j = 1 To 3000
            V_Matricula(j) = ""
            V_ID(j) = "FFFFFFFF"
        Next
        SQLenlaces = "Select * from FTag Order by xTag "
        DataAdapterEnlaces = New OleDb.OleDbDataAdapter(SQLenlaces, Cn)
        dataSetEnlaces.Clear()
        DataAdapterEnlaces.SelectCommand.CommandText = SQLenlaces
        DataAdapterEnlaces.Fill(dataSetEnlaces)
        ' The xTag value is the array index. If a tag number appears twice, the later row
        ' overwrites the earlier one.
        For j = 0 To dataSetEnlaces.Tables(0).Rows.Count - 1
            V_Matricula(Valor(Validar(dataSetEnlaces.Tables(0).Rows(j).Item("xTag")))) = Trim(Validar(dataSetEnlaces.Tables(0).Rows(j).Item("xPlate")))
            V_ID(Valor(Validar(dataSetEnlaces.Tables(0).Rows(j).Item("xTag")))) = Trim(Validar(dataSetEnlaces.Tables(0).Rows(j).Item("xId")))
        Next
        Barra.Maximum = 10
        Barra.Value = 0
        Barra.Visible = True
        ' Takes only doors flagged 'S' whose site has a row in FSites, ordered by site and then by
        ' door.
        SQLenlaces = "Select FDoor.* from FDoor, FSites Where FDoor.xSite = FSites.xSite and FDoor.xLecSN = 'S' Order by FDoor.xSite, FDoor.xDoor "
        DataAdapterGrupos = New OleDb.OleDbDataAdapter(SQLenlaces, Cn)
        dataSetGrupos.Clear()
        DataAdapterGrupos.SelectCommand.CommandText = SQLenlaces
        DataAdapterGrupos.Fill(dataSetGrupos)
        If dataSetGrupos.Tables(0).Rows.Count = 0 Then
            Cn.Close()
            MsgBox(Mensaje(Me.Name, 5), MsgBoxStyle.OkOnly)
        Else
            If dataSetGrupos.Tables(0).Rows.Count <> 0 Then
                ' Each door accounts for 750 bar steps, so three doors give a maximum of 2250.
                Barra.Maximum = dataSetGrupos.Tables(0).Rows.Count * 750
            End If
            'INICIO DE GRABACION EN EL LECTOR
            For a = 0 To dataSetGrupos.Tables(0).Rows.Count - 1
                DoEvents()
                Estado.Text = Trim(Mensaje(Me.Name, 1)) & " " & Valor(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xSite"))) & " / " & Valor(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xDoor")))
                DirIpF = Convertir_IP(Trim(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xIpLec"))))
                CodClave = Trim(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xCodCLec")))
                xCLave = Trim(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xCodSLec")))
                ' When xchkExtern is "S", the external reader's IP and keys replace the internal
                ' ones.
                If Trim(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xchkExtern"))) = "S" Then
                    DirIpF = Convertir_IP(Trim(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xIPLecExt"))))
                    CodClave = Trim(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xCodCLecExt")))
                    xCLave = Trim(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xCodSLecExt")))
                End If
                Dim IPlecF As System.Net.IPAddress = System.Net.IPAddress.Parse(DirIpF)
                ResultadoP = PinP.Send(IPlecF)
                ' If the ping fails, the error flag is set and the door is skipped entirely. Its
                ' 750 steps are never added to the bar.
                If ResultadoP.Status <> System.Net.NetworkInformation.IPStatus.Success Then
                    SwError = True
                    MsgBox(Mensaje(Me.Name, 3), MsgBoxStyle.Information, Me.Name)
                    GoTo Proximo
                End If
                TextoLinea = ""
                Reg01 = ""
                CodigoHex = ""
                ' Env is taken in pairs of characters. For each pair, the two Pasar_A_Binario
                ' results are joined and Pasar_Bits_A_Numero turns them into one character. Eight
                ' characters become four here, and the first four of CodClave become two in Reg01.
                ' Both are built once per door.
                Env = Encriptar_Comunicacion(xCLave, CodClave)
                CodigoHex = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Env, 1, 1)) & Pasar_A_Binario(Mid(Env, 2, 1))))
                CodigoHex = CodigoHex & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Env, 3, 1)) & Pasar_A_Binario(Mid(Env, 4, 1))))
                CodigoHex = CodigoHex & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Env, 5, 1)) & Pasar_A_Binario(Mid(Env, 6, 1))))
                CodigoHex = CodigoHex & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Env, 7, 1)) & Pasar_A_Binario(Mid(Env, 8, 1))))
                Reg01 = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(CodClave, 1, 1)) & Pasar_A_Binario(Mid(CodClave, 2, 1))))
                Reg01 = Reg01 & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(CodClave, 3, 1)) & Pasar_A_Binario(Mid(CodClave, 4, 1))))
                'INICIO DE GRABACION EN EL LECTOR
                For v1 = 0 To 749
                    Estado2.Text = Trim(Mensaje(Me.Name, 2)) & " " & v1 & " ... "
                    Barra.Value = Barra.Value + 1
                    DoEvents()
                    'INICIO Armar la información y grabarla 
                    TextoLinea = New String(Chr(0), 64)
                    ' v1 = 0 reads slots 1 to 4, and v1 = 749 reads slots 2997 to 3000.
                    c = v1 * 4
                    For b = 1 To 4
                        GrupoDecimales(b) = Trim(Validar(V_Matricula(c + b)))
                        ' Right-aligns the plate in 12 characters by keeping the last 12 of the
                        ' padded text. For example, "ABC123" becomes six spaces followed by
                        ' ABC123, and a longer plate keeps only its last 12 characters.
                        GrupoDecimales(b) = Mid(Space(12) & GrupoDecimales(b), _
                          (Len(Space(12) & GrupoDecimales(b)) - 11), 12)
                        ' Every space, inside the plate as well as in the padding, becomes Chr(0).
                        GrupoDecimales(b) = Replace(GrupoDecimales(b), Chr(32), Chr(0), 1, -1)
                        GrupoCaracter(b) = Trim(Validar(V_ID(c + b)))
                        GrupoCaracter(b) = Pasar_A_Caracter(GrupoCaracter(b))
                    Next
                    ' Each entry is the 12-character plate followed by its ID text from
                    ' Pasar_A_Caracter. Only the first 64 characters of the whole line are sent.
                    TextoLinea = GrupoDecimales(1) & GrupoCaracter(1) & _
                                 GrupoDecimales(2) & GrupoCaracter(2) & _
                                 GrupoDecimales(3) & GrupoCaracter(3) & _
                                 GrupoDecimales(4) & GrupoCaracter(4)
                    ' The block number is written as four digits. For example, v1 = 37 gives
                    ' "0037": the digits "00" go into InicioBitCode and "37" into BitsCode, and
                    ' each pair becomes one character.
                    Reg02 = Format(v1, "0000")
                    InicioBitCode = Pasar_Ascii_a_4_Bits(Valor(Mid(Reg02, 1, 1))) & Pasar_Ascii_a_4_Bits(Valor(Mid(Reg02, 2, 1)))
                    BitsCode = Pasar_Ascii_a_4_Bits(Valor(Mid(Reg02, 3, 1))) & Pasar_Ascii_a_4_Bits(Valor(Mid(Reg02, 4, 1)))
                    ' The frame is "@WB", then 4 key characters, 2 CodClave characters, 2
                    ' block-number characters and up to 64 data characters.
                    Env = "@WB" & CodigoHex & Reg01 & Chr(Pasar_Bits_A_Numero(InicioBitCode)) & Chr(Pasar_Bits_A_Numero(BitsCode)) & Mid(TextoLinea, 1, 64)
                    'Termina Grabación de Información de Enlaces 
                    'FIN DE LA INFORMACION DE LAS MATRICULAS EN EL LECTOR 
                    ' START LECTOR 
                    Dim Linea() As Byte = Grabar_Datos_Lector( _
                                    Valor(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xSite"))), _
                                    Valor(Validar(dataSetGrupos.Tables(0).Rows(a).Item("xDoor"))), Env)
                    TextoLinea = System.Text.Encoding.Default.GetString(Linea)
                    TextoLinea = Mid(TextoLinea, 12, 64)
                Next
                ' The connection is closed after all 750 blocks of a reachable door have been
                ' sent.
                tcpClient901.Close()
Proximo:
            Next
            Cn.Close()
            Estado.Text = ""
            Estado2.Text = ""
            Barra.Visible = False
            Leyenda1_Exportar = ""
            Leyenda2_Exportar = ""
            ' If any door failed its ping, the failure message is shown. Otherwise the success
            ' message is shown.
            If SwError Then
                MsgBox(Mensaje(Me.Name, 4), MsgBoxStyle.Information, Me.Name)
            Else
                MsgBox(Mensaje("Ctrl011", 18), MsgBoxStyle.Information, Me.Name)
            End If
        End If
        ' Resets the labels and the bar, enables the buttons again and closes the form. The error
        ' path only enables the buttons and keeps the form open.
        Iniciar_Etiquetas()
        Habilitar_Botones()
        Me.Close()
        Exit Sub
' Closes the connection, enables the buttons again and shows a general error message. The bar and
' status labels stay as they were when the error happened.
xError:
        Cn.Close()
        Habilitar_Botones()
        MsgBox(Mensaje("Ctrl011", 5), MsgBoxStyle.Information, Me.Text)
        Exit Sub
    End Sub
    Private Sub Habilitar_Botones()
        Command1.Enabled = True
        Command2.Enabled = True
    End Sub

    Private Sub Deshabilitar_Botones()
        Command1.Enabled = False
        Command2.Enabled = False
    End Sub
End Class
