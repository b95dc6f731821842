Option Strict Off
Option Explicit On

Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.DBNull
Imports System.IO
Imports System.Security.Cryptography

Public Class Form1
  Inherits System.Windows.Forms.Form

  Public Sub New()
    MyBase.New()

    'El Diseñador de Windows Forms requiere esta llamada.
    InitializeComponent()

    'Agregar cualquier inicialización después de la llamada a InitializeComponent()

  End Sub

  Dim strRegPrm As New RegistroParametro
  Dim bolError As Boolean
  Dim strRegistro As String
  Dim frmPsw As New frmPassword

  ''' <summary>
  ''' Only the drive of the current directory is kept, so a current directory of D:\work gives
  ''' D:\pos; Form1_Load later changes into this folder.
  ''' </summary>
  Dim strPath As String = Mid(CurDir(), 1, 2) + "\pos"

  Dim strLicenciaTemporal As New LicenciaTemporal
  Dim claLeerSSkey As New claseLeerSSkey
  Dim bolAutorizaLicencia As Boolean
  Dim strLicencia As String
  Dim windir As String

  Dim InstalaLicencia As New claseInstalaLicencia
  Dim RegSvr As New RegistroServidor
  Dim claLicMacAdr As New claseMacAdr
  Dim claLicMacAdrVista As New claseMacAdrVista
  Dim strRegistroLicencia As RegistroLicencia

  Dim claLicsServidor As New claseLicsServidor
  Dim bolErrLicPc As Boolean
  Dim bolExisteLicPc As Boolean
  Dim intI As Integer
  Dim strVerSO As String
  Dim strClaveLicencia As String
  Dim ExisteCarpeta As Boolean

  Dim strDirUti As String = "\Utilerias Sierra\Utilerias de Base de Datos SQL\"
  Dim strPathDocs As String = Mid(CurDir(), 1, 2) + "\SierraDocs"
  Dim claValUtiKeyDoc As New claseValidaUtiKeyDoc

  Dim FuncCls As New EncDecMD5
  Dim strNomSvr As String = "(local)"
  Dim strPathSsDat As String

  Dim objStreamReader As StreamReader
  Dim objDesencriptado As Object
  Dim objStreamWriter As StreamWriter
  Dim objEncriptado As Object
  Dim cnnBDAut As New SqlConnection
  Dim strCnnBDAut As String
  Dim ActualizaSsDat As New dllActualizaSsDat.claActSsDat
  Dim ActualizaSskey As New dllActualizaSsKey.claActSsKey
  Dim InstServSierra As New dllInstServSierra.claInstServSierra

  Dim claLic As New claseLicenciamiento
  Dim claLeerLicmacAdr As New claseLeerLicMacAdr
  Dim dapLic As New SqlDataAdapter
  Dim cmdLic As New SqlCommand
  Dim darLic As SqlDataReader

  Dim strLic As String
  Dim strAutSs As String
  Dim strActSft As String
  Dim strFue As String
  Dim strDes As String
  Dim strDoc As String

  Dim strLinea As String
  Dim strPF As String
  Dim strSft As String
  Dim strCnx As String
  Dim strPathVer As String
  Dim strArch As String
  Dim strTab3 As String
  Dim strDepto As String
  Dim strCms1 As String
  Dim strCms2 As String
  Dim strCms As String

  Dim decCms1 As Decimal
  Dim decCms2 As Decimal
  Dim decDescBono As Decimal
  Dim decPorPro As Decimal

  Dim strVerSft As String
  Dim strKey As String
  Dim strSvrSqlCnx As String

  ''' <summary>
  ''' Startup runs as a guarded sequence: every failed check shows a message, closes the form and
  ''' exits, so later steps can rely on what earlier ones loaded into the module-level values.
  ''' </summary>
  Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ctxtPswAct.Text = ""
    ctxtPswNue.Text = ""
    ctxtPswCnf.Text = ""

    windir = Environment.GetEnvironmentVariable("windir")
    strVerSO = Environment.OSVersion.Version.Major

    ' The single-instance check applies only when the marker file sierra.txt is absent from the
    ' docs folder; with it present, several copies may run.
    If Not File.Exists(strPathDocs + "\sierra.txt") Then
      If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
        Beep()
        MessageBox.Show("Este sistema ya está en ejecución...", "Configuración Ventas Pos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Close()
        Exit Sub
      End If
    End If

    ' On a 64-bit processor the program files folder for 32-bit applications is used, so strPF and
    ' every path built from it point at the x86 install location.
    strPF = Environment.GetEnvironmentVariable("processor_architecture")
    If strPF = "AMD64" Then
      strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
    Else
      strPF = Environment.GetEnvironmentVariable("programfiles")
    End If

    ' The validation reports through the module flag mBolValUtiKeyDoc; when it is set the form
    ' closes before anything else is installed or read.
    claValUtiKeyDoc.ValidarUtiKeyDoc()
    If mBolValUtiKeyDoc Then
      Me.Close()
      Exit Sub
    End If

    InstServSierra.Instalar_ServicioSierra()

    ' mPathUrl is built from mSvr before ss.dat is installed and read; Leer_SsDat builds its own
    ' URLs from the same mSvr.
    mPathUrl = "http://" + mSvr
    ActualizaSsDat.Instalar_SsDat()
    ' Leer_SsDat fills mPswUsr and mFecVal, which the two checks below depend on, so it must run
    ' before them.
    Leer_SsDat()

    strPathSsDat = strPF + strDirUti + "ss.dat"

    ' A missing ss.dat and an ss.dat that yields an empty user field both end the program with the
    ' same message.
    If Not File.Exists(strPathSsDat) Then
      Beep()
      MessageBox.Show("No localizó el archivo ss.dat" + Chr(13) + "Comuniquese a Sierra...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Me.Close()
      Exit Sub
    ElseIf mPswUsr = "" Then
      Beep()
      MessageBox.Show("No localizó el archivo ss.dat" + Chr(13) + "Comuniquese a Sierra...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Me.Close()
      Exit Sub
    End If

    Dim datFecVal As Date
    ' mFecVal is converted to a Date here; if it cannot be parsed, today's date is used so the
    ' clock check below passes.
    Try
      datFecVal = mFecVal
    Catch ex As Exception
      datFecVal = Today.Date
    End Try
    ' A system clock set earlier than the stored date is refused, e.g. a stored date one month
    ' ahead of today closes the form.
    If Today.Date < datFecVal Then
      Beep()
      MessageBox.Show("La fecha de su computadora es incorrecta..." + Chr(13) + "Comuniquese a Sierra...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Me.Close()
      Exit Sub
    End If


    windir = Environment.GetEnvironmentVariable("windir")

    strVerSO = Environment.OSVersion.Version.Major

    claLic.Leer_servidor()

    Asigna_modCnx()
    modCnx = 1
    If modCnx = 2 Then
      MessageBox.Show("No se permite conexión Erp." + Chr(13) + "Modifique el tipo de conexión.   ", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Me.Close()
      Exit Sub
    End If

    claLicsServidor.Traer_LicsSvr()

    InstalaLicencia.Instala_licencia()

    ' The temporary license must be read first because it sets modClaveLicencia, which
    ' Leer_Licencia_SSkey uses to build the name of the key file.
    Leer_LicenciaTemporal()
    Leer_Licencia_SSkey()
    strCnx = modCnx
    mSta = "1"
    modCnx = strCnx
    ' The status bar's third panel shows the PC license value just read from the key file.
    sbaPrincipal.Panels(2).Text = modLicPc
    ChDir(strPath)

    ' modTar is preset here; Leer_CfgPos overwrites it when CfgPos.txt can be read.
    modTar = "9999"

    ' Leer_CfgPos also sets modPsw, which is in place before the password dialog is shown.
    Leer_CfgPos()

    ' The dialog is modal; the access flags tested next are read only after it closes.
    frmPsw.ShowDialog()

    ' When access is denied, modStatusClave decides between closing silently and first reporting a
    ' wrong password.
    If Not modAcceso Then
      If Not modStatusClave Then
        Me.Close()
        Exit Sub
      Else
        MessageBox.Show("Contraseña incorrecta", "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Close()
        Exit Sub
      End If
    End If

    ' The license values read from the temporary license file are handed to claLic before
    ' authorization, and the result is kept in bolAutorizaLicencia.
    claLic.ClaveLicencia = modClaveLicencia
    claLic.NombreFiscal = modNombreEmpresa
    claLic.Codigo = modCodigo
    claLic.Sistema = modSistema
    claLic.Autoriza_Licencia()
    bolAutorizaLicencia = claLic.bolAutorizaLicencia

    sbaPrincipal.Panels(0).Text = modClaveLicencia
    sbaPrincipal.Panels(1).Text = modNombreEmpresa

    '---------------Versión sistema --------------------
    strPathVer = "\Sistemas SIERRA\Ventas Pos\"
    strSft = "CfgPos.Exe"
    strSft = strPF + strPathVer + strSft
    ' The label shows the file version of the installed CfgPos.Exe under the program files folder,
    ' not the version of the running process.
    lblVer.Text = FileVersionInfo.GetVersionInfo(strSft).FileVersion

  End Sub

  ''' <summary>
  ''' Down or Enter on the server box validates the server name by probing a queue file on its
  ''' shared drive, then moves focus to the notes printer box.
  ''' </summary>
  Private Sub ctxtServidor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtServidor.KeyDown
    Dim bolExiste As Boolean

    If e.KeyCode = System.Windows.Forms.Keys.Down Or e.KeyCode = Keys.Enter Then
      ' Validation is skipped for an empty name, for this computer's own name and when the stored
      ' server is "(local)"; in those cases focus just moves on.
      If ctxtServidor.Text = "" Or _
      Environment.GetEnvironmentVariable("computername") = ctxtServidor.Text.Trim Or _
       modSvr = "(local)" Then
        Beep()
        ctxtImpNotas.Focus()
        ctxtImpNotas.Focus()
      Else
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
          ' For a server named CAJA1 the probe path is \\CAJA1\c\pos\order.que; the server counts
          ' as valid only if that file exists.
          strFue = "\\" + ctxtServidor.Text.Trim + "\c\pos\order.que"
          bolExiste = File.Exists(strFue)
          If Not bolExiste Then
            Beep()
            MessageBox.Show("El nombre del servidor, no existe", "No autorizado", MessageBoxButtons.OK)
            ctxtServidor.Focus()
            Exit Sub
          End If
          ctxtImpNotas.Focus()

        Catch ex As Exception
        End Try
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
      End If
    End If
  End Sub

  ''' <summary>
  ''' Maps the six-character access code in modAccBd to a connection mode (0, 1 or 2) and its
  ''' display name; any unknown code is treated as mode 0, "Local".
  ''' </summary>
  Private Sub Asigna_modCnx()
    Select Case modAccBd
      Case "010010"
        modCnx = 0
        strNomSvr = "Local"
      Case "010110"
        modCnx = 1
        strNomSvr = "Red"
      Case "011010"
        modCnx = 2
        strNomSvr = "Internet"
      Case Else
        modCnx = 0
        strNomSvr = "Local"
    End Select

  End Sub

  ''' <summary>
  ''' Reads the single encrypted line of CfgPos.txt and splits the decrypted text by fixed
  ''' positions: 2 chars POS, 1 location, 1 print flag, 60 server, 60 printer, 10 password, 4
  ''' terminal, then the remaining fields through character 205. The layout must match the order in
  ''' which btnGrabar_Click writes the record.
  ''' </summary>
  Private Sub Leer_CfgPos()
    strArch = Mid(CurDir(), 1, 2) + "\Pos\CfgPos.txt"
    Try
      objStreamReader = New StreamReader(strArch)
      strLinea = objStreamReader.ReadLine()
      objDesencriptado = FuncCls.DecryptPassword(strLinea)
      strLinea = objDesencriptado.ToString
      modPos = Mid(strLinea, 1, 2)
      modLoc = Mid(strLinea, 3, 1).Trim
      mExhImp = Mid(strLinea, 4, 1).Trim
      ' Characters 5 to 64 hold the server name, space-padded to 60 by btnGrabar_Click, so the
      ' Trim restores the entered name.
      modSvr = Mid(strLinea, 5, 60).Trim
      modImpn = Mid(strLinea, 65, 60).Trim
      modPsw = Mid(strLinea, 125, 10).Trim
      modTar = Mid(strLinea, 135, 4).Trim
      ctxtPos.Text = modPos
      ctxtLoc.Text = modLoc
      If mExhImp = "1" Then
        chkImp.Checked = True
      Else
        chkImp.Checked = False
      End If

      ctxtServidor.Text = modSvr
      ctxtImpNotas.Text = modImpn
      ' An empty stored password falls back to a fixed default so the password dialog always has
      ' something to compare against.
      If Len(modPsw) = 0 Then modPsw = "1234567890"


      txtPluCom.Text = Mid(strLinea, 139, 5)
      txtPluLle.Text = Mid(strLinea, 144, 5)
      txtPluDom.Text = Mid(strLinea, 149, 5)
      txtPluAut.Text = Mid(strLinea, 154, 5)
      txtPluCua.Text = Mid(strLinea, 159, 5)
      txtPluCms.Text = Mid(strLinea, 164, 2)
      txtDepto.Text = Mid(strLinea, 166, 4)

      ' Mid returns an empty string when the line is shorter than the start position; converting
      ' that or any non-numeric text to Decimal throws, and the catch sets the value to 0.
      Try
        decCms1 = Mid(strLinea, 170, 5)
      Catch ex As Exception
        decCms1 = 0
      End Try

      Try
        decCms2 = Mid(strLinea, 175, 5)
      Catch ex As Exception
        decCms2 = 0
      End Try

      txtCms1.Text = Format(decCms1, "#0.00")
      txtCms2.Text = Format(decCms2, "#0.00")
      mAju = Mid(strLinea, 180, 1)
      If mAju = "1" Then
        chkAju.Checked = True
      Else
        chkAju.Checked = False
      End If

      If strTab3 = "1" Then
        chkTab3.Checked = True
      Else
        chkTab3.Checked = False
      End If

      Try
        decDescBono = Mid(strLinea, 181, 5)
      Catch ex As Exception
        decDescBono = 0
      End Try

      txtDescBono.Text = Format(decDescBono, "#0.00")

      txtCatCms1.Text = Mid(strLinea, 186, 2)
      txtCatCms2.Text = Mid(strLinea, 188, 2)
      mExhZro = Mid(strLinea, 190, 1)
      If mExhZro = "1" Then
        chkZro.Checked = True
      Else
        chkZro.Checked = False
      End If

      txtHor1.Text = Mid(strLinea, 191, 4)
      txtHor2.Text = Mid(strLinea, 195, 4)
      ' The hours are compared as strings, so only four-digit text in the range "0000" to "2400"
      ' is kept; an empty field sorts below "0000" and is reset, e.g. "" becomes "0000" and "9999"
      ' in the end hour becomes "2400".
      If txtHor1.Text < "0000" Or txtHor1.Text > "2400" Then
        txtHor1.Text = "0000"
      End If
      If txtHor2.Text < "0000" Or txtHor2.Text > "2400" Then
        txtHor2.Text = "2400"
      End If

      strTab3 = Mid(strLinea, 199, 1)
      If strTab3 = "1" Then
        chkTab3.Checked = True
      Else
        chkTab3.Checked = False
      End If
      mFilPorCaj = Mid(strLinea, 200, 1)
      If mFilPorCaj = "1" Then
        chkFilPorCaj.Checked = True
      Else
        chkFilPorCaj.Checked = False
      End If

      Try
        decPorPro = Mid(strLinea, 201, 5)
      Catch ex As Exception
        decPorPro = 0
      End Try
      txtPorPro.Text = Format(decPorPro, "#0.00")

      objStreamReader.Close()
      bolError = False
    Catch ex As Exception
      modPsw = "1234567890"
      objStreamReader.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Saves the form as one fixed-width record encrypted into CfgPos.txt, then closes the form
  ''' whether or not the write succeeded.
  ''' </summary>
  Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click

    ' The password is checked only when the current or new password box has text; otherwise the
    ' stored password is kept.
    If ctxtPswAct.Text.Trim <> "" Or ctxtPswNue.Text.Trim <> "" Then

      ' The current password must equal modPsw exactly as stored, and the new one must match the
      ' confirmation; either mismatch marks the box and stops the save.
      If ctxtPswAct.Text = modPsw Then
        If ctxtPswNue.Text = ctxtPswCnf.Text Then
          bolError = False
        Else
          Beep()
          ErrorProv.SetError(Me.ctxtPswCnf, "Las contraseñas son diferentes...")
          Me.ctxtPswCnf.Focus()
          Exit Sub
        End If
      Else
        Beep()
        ErrorProv.SetError(Me.ctxtPswAct, "Contraseña incorrecta...")
        Me.ctxtPswAct.Focus()
        Exit Sub
      End If
    End If

    ErrorProv.SetError(Me.ctxtPswCnf, "")

    ErrorProv.SetError(Me.ctxtPswAct, "")

    Try
      strArch = Mid(CurDir(), 1, 2) + "\Pos\CfgPos.txt"
      ' The POS number is left-padded with zeros to two characters, e.g. "7" becomes "07"; StrDup
      ' throws on a negative count, so text longer than a field's width raises an exception, the
      ' catch below reports it and nothing is written.
      modPos = StrDup(2 - Len(ctxtPos.Text.Trim), "0") + ctxtPos.Text.Trim
      modLoc = ctxtLoc.Text.Trim + StrDup(1 - Len(ctxtLoc.Text.Trim), " ")
      If chkImp.Checked Then
        mExhImp = "1"
      Else
        mExhImp = "0"
      End If
      modSvr = ctxtServidor.Text.Trim + StrDup(60 - Len(ctxtServidor.Text.Trim), " ")
      modImpn = ctxtImpNotas.Text.Trim + StrDup(60 - Len(ctxtImpNotas.Text.Trim), " ")
      ' The terminal field is always written as "9999", whatever Leer_CfgPos read.
      modTar = "9999"
      Try
        If ctxtPswNue.Text.Trim <> "" Then
          modPsw = ctxtPswNue.Text.Trim
        End If
      Catch ex As Exception
        modPsw = modPsw
      End Try

      ' The password is right-padded with spaces to its 10-character field; Leer_CfgPos trims it
      ' back.
      modPsw = modPsw + StrDup(10 - Len(modPsw), " ")

      If chkZro.Checked Then
        mExhZro = "1"
      Else
        mExhZro = "0"
      End If

      If chkFilPorCaj.Checked Then
        mFilPorCaj = "1"
      Else
        mFilPorCaj = "0"
      End If
      ' Calling the two handlers directly copies the current checkbox states into mAju and strTab3
      ' before they are appended to the record.
      chkAju_CheckedChanged(Nothing, Nothing)
      chkTab3_CheckedChanged(Nothing, Nothing)

      ' Fields are appended in the same order and widths that Leer_CfgPos reads them, ending at
      ' character 205 with the five-character percentage.
      strLinea = ""
      strLinea = strLinea + modPos
      strLinea = strLinea + modLoc
      strLinea = strLinea + mExhImp
      strLinea = strLinea + modSvr
      strLinea = strLinea + modImpn
      strLinea = strLinea + modPsw
      strLinea = strLinea + modTar
      strLinea = strLinea + txtPluCom.Text.Trim _
      + StrDup(5 - Len(txtPluCom.Text.Trim), " ")
      strLinea = strLinea + txtPluLle.Text.Trim _
      + StrDup(5 - Len(txtPluLle.Text.Trim), " ")
      strLinea = strLinea + txtPluDom.Text.Trim _
      + StrDup(5 - Len(txtPluDom.Text.Trim), " ")
      strLinea = strLinea + txtPluAut.Text.Trim _
      + StrDup(5 - Len(txtPluAut.Text.Trim), " ")
      strLinea = strLinea + txtPluCua.Text.Trim _
      + StrDup(5 - Len(txtPluCua.Text.Trim), " ")
      strLinea = strLinea + txtPluCms.Text.Trim _
      + StrDup(2 - Len(txtPluCms.Text.Trim), " ")
      strLinea = strLinea + txtDepto.Text.Trim _
      + StrDup(4 - Len(txtDepto.Text.Trim), " ")

      strLinea = strLinea + txtCms1.Text.Trim _
      + StrDup(5 - Len(txtCms1.Text.Trim), " ")
      strLinea = strLinea + txtCms2.Text.Trim _
      + StrDup(5 - Len(txtCms2.Text.Trim), " ")
      strLinea = strLinea + mAju

      strLinea = strLinea + txtDescBono.Text.Trim _
      + StrDup(5 - Len(txtDescBono.Text.Trim), " ")

      strLinea = strLinea + txtCatCms1.Text.Trim _
      + StrDup(2 - Len(txtCatCms1.Text.Trim), " ")

      strLinea = strLinea + txtCatCms2.Text.Trim _
      + StrDup(2 - Len(txtCatCms2.Text.Trim), " ")

      strLinea = strLinea + mExhZro

      strLinea = strLinea + txtHor1.Text.Trim _
      + StrDup(4 - Len(txtHor1.Text.Trim), " ")

      strLinea = strLinea + txtHor2.Text.Trim _
      + StrDup(4 - Len(txtHor2.Text.Trim), " ")
      strLinea = strLinea + strTab3

      strLinea = strLinea + mFilPorCaj

      strLinea = strLinea + txtPorPro.Text.Trim _
      + StrDup(5 - Len(txtPorPro.Text.Trim), " ")


      ' The record is encrypted as a whole and written as a single line, replacing the file's
      ' previous contents.
      objEncriptado = FuncCls.EncryptPassword(strLinea)
      objStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(strArch, False)
      objStreamWriter.WriteLine(objEncriptado.ToString)

      objStreamWriter.Close()

    Catch ex As Exception
      If Not objStreamWriter Is Nothing Then objStreamWriter.Close()
      MessageBox.Show("No se grabó la configuración: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
    Beep()
    Me.Close()

  End Sub
  ''' <summary>
  ''' Checks the server in modSvr by looking for its order.que file; an empty server name is
  ''' accepted, and bolError stays True only when a named server lacks the file.
  ''' </summary>
  Private Sub Valida_servidor()

    bolError = True
    strFue = "\\" + modSvr + "\c\pos\order.que"
    If Len(modSvr) <> 0 Then
      ' Dir returns an empty string when the file is not found, so a zero length means the server
      ' or its share is not reachable.
      If Len(Dir(strFue)) <> 0 Then
        bolError = False
      Else
        MessageBox.Show("No existe servidor " + modSvr + Chr(13) + "\pos\order.que", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    Else
      bolError = False
    End If

  End Sub

  ''' <summary>
  ''' Decides whether mLicPc matches one of the ten entries of modLicMacAdr, indexes 1 to 10, filled
  ''' by the MAC address classes; connection mode 1 is accepted without any comparison.
  ''' </summary>
  Private Sub Leer_mLicPc()

    bolExisteLicPc = False

    If modCnx <> 1 Then
      claLicMacAdr.Licencia_MacAdr()


      For intI = 1 To 10
        If modLicMacAdr(intI) = mLicPc Then
          bolExisteLicPc = True
          Exit Sub
        End If
      Next

      ' When no entry matched and the OS major version compares as "6" or above, the list is
      ' refilled by the alternative MAC class and searched again.
      If strVerSO >= "6" Then
        claLicMacAdrVista.Licencia_MacAdrVista()
        For intI = 1 To 10
          If modLicMacAdr(intI) = mLicPc Then
            bolExisteLicPc = True
            Exit Sub
          End If
        Next
      End If
    Else
      bolExisteLicPc = True
    End If

  End Sub

  ''' <summary>
  ''' Reads the temporary license SS000000.key from the WinLic folder on the current drive:
  ''' characters 1 to 6 hold the license key, 7 to 86 the company name and 87 to 94 the code.
  ''' </summary>
  Private Sub Leer_LicenciaTemporal()
    strLicencia = Mid(CurDir(), 1, 2) + "\WinLic\SS000000.key"
    Try
      objStreamReader = New StreamReader(strLicencia)
      strLinea = objStreamReader.ReadLine()
      objDesencriptado = FuncCls.DecryptPassword(strLinea)
      strLinea = objDesencriptado.ToString
      modClaveLicencia = Mid(strLinea, 1, 6).Trim
      modNombreEmpresa = Mid(strLinea, 7, 80).Trim
      modCodigo = Mid(strLinea, 87, 8).Trim

      objStreamReader.Close()
      bolError = False
    Catch ex As Exception
      objStreamReader.Close()
      MessageBox.Show(ex.Message.ToString + Chr(13) + "Licencia temporal.", "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
      bolError = True
    End Try
  End Sub

  ''' <summary>
  ''' Opens the key file named after the license key from the temporary license, e.g. key 123456
  ''' gives modPathLics\SS123456.key, and takes the authorization fields from fixed positions in its
  ''' decrypted line.
  ''' </summary>
  Private Sub Leer_Licencia_SSkey()
    strClaveLicencia = modClaveLicencia
    strLicencia = modPathLics + "\SS" + strClaveLicencia + ".key"
    Try
      objStreamReader = New StreamReader(strLicencia)
      strLinea = objStreamReader.ReadLine()
      objDesencriptado = FuncCls.DecryptPassword(strLinea)
      strLinea = objDesencriptado.ToString
      ' Characters 710 to 715 hold the PC license value, copied to both mLicAutPc and modLicPc.
      mLicAutPc = Mid(strLinea, 710, 6).Trim
      modLicPc = Mid(strLinea, 710, 6).Trim
      modAutorizaciones = Mid(strLinea, 103, 50).Trim
      modAutorizacionesDemo = Mid(strLinea, 153, 50).Trim
      modCnr = Mid(strLinea, 707, 3).Trim
      mCod = Mid(strLinea, 87, 8).Trim
      mCve = Mid(strLinea, 95, 8).Trim
      objStreamReader.Close()
      ' mExisteLicSs records whether the key file was read; on any failure it is False and the
      ' error is shown.
      mExisteLicSs = True
    Catch ex As Exception
      mExisteLicSs = False
      MessageBox.Show(ex.Message.ToString, "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

  End Sub

  ''' <summary>
  ''' Down or Enter normalizes the text to two decimals, e.g. "5" becomes "5.00" and invalid text
  ''' "0.00"; the result fits the five-character field btnGrabar_Click writes only for values below
  ''' 100.
  ''' </summary>
  Private Sub txtCms1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCms1.KeyDown

    If e.KeyCode = System.Windows.Forms.Keys.Down Or e.KeyCode = Keys.Enter Then
      Try
        decCms1 = txtCms1.Text
      Catch ex As Exception
        decCms1 = 0
      End Try
      txtCms1.Text = Format(decCms1, "#0.00")
    End If
  End Sub

  Private Sub txtCms2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCms2.KeyDown
    If e.KeyCode = System.Windows.Forms.Keys.Down Or e.KeyCode = Keys.Enter Then
      Try
        decCms2 = txtCms2.Text
      Catch ex As Exception
        decCms2 = 0
      End Try
      txtCms2.Text = Format(decCms2, "#0.00")
    End If
  End Sub

  ''' <summary>
  ''' Keeps mAju in step with the checkbox as "1" or "0"; btnGrabar_Click also calls it directly
  ''' before saving.
  ''' </summary>
  Private Sub chkAju_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAju.CheckedChanged
    If chkAju.Checked Then
      mAju = "1"
    Else
      mAju = "0"
    End If
  End Sub

  ''' <summary>
  ''' Keeps strTab3 in step with the checkbox; Leer_CfgPos sets the checkbox from the stored
  ''' character, which fires this handler.
  ''' </summary>
  Private Sub chkTab3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTab3.CheckedChanged
    If chkTab3.Checked Then
      strTab3 = "1"
    Else
      strTab3 = "0"
    End If
  End Sub

  ''' <summary>
  ''' Same two-decimal normalization as the commission boxes, for the bonus discount written at
  ''' characters 181 to 185.
  ''' </summary>
  Private Sub txtDescBono_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescBono.KeyDown
    If e.KeyCode = System.Windows.Forms.Keys.Down Or e.KeyCode = Keys.Enter Then
      Try
        decDescBono = txtDescBono.Text
      Catch ex As Exception
        decDescBono = 0
      End Try
      txtDescBono.Text = Format(decDescBono, "#0.00")

    End If
  End Sub

  ''' <summary>
  ''' Clears the stored credentials, then reads the encrypted ss.dat from the utilities folder under
  ''' program files and splits it into 10-character fields, with the validity date at characters 81
  ''' to 90.
  ''' </summary>
  Private Sub Leer_SsDat()
    mPswUsr = ""
    mPswDoc = ""
    mPswSft = ""
    mPswUti = ""
    mPswSql = ""
    mPswLic = ""

    strVerSft = strPF + strDirUti + "ss.dat"
    Try
      objStreamReader = New StreamReader(strVerSft)
      strLinea = objStreamReader.ReadLine()
      objDesencriptado = FuncCls.DecryptPassword(strLinea)
      strLinea = objDesencriptado.ToString
      mPswUsr = Mid(strLinea, 1, 10).Trim
      mPswDoc = Mid(strLinea, 11, 10).Trim
      mPswSft = Mid(strLinea, 21, 10).Trim
      mPswUti = Mid(strLinea, 31, 10).Trim
      mPswSql = Mid(strLinea, 41, 10).Trim
      mPswBd = Mid(strLinea, 51, 10).Trim
      mPswSrv = Mid(strLinea, 61, 10).Trim
      mPswLic = Mid(strLinea, 71, 10).Trim
      mFecVal = Mid(strLinea, 81, 10).Trim
      mstrPathSvrSqlSft = "http://" + mPswUsr + ":" + mPswSft + "@" + mSvr
      mstrUrl = "http://" + mPswUsr + ":" + mPswDoc + "@" + mSvr
      objStreamReader.Close()
    Catch ex As Exception

    End Try

  End Sub

End Class
