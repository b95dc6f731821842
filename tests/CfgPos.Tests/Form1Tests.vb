' Each job of CfgPos's Form1 run from just past the licence gate: the real form, not shown
' (Form1_Load is never raised), from /tmp so the program's folder is /t/Pos.
Public Class Form1Tests

  ''' <summary>
  ''' The flags reach private members too, so the tests can fill the form's controls and call its
  ''' event handlers directly.
  ''' </summary>
  Const F As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
  Const Cfg As String = "/t/Pos/CfgPos.txt"

  ''' <summary>
  ''' Tries a property before a field, so a control is found whichever way the form declares it. A
  ''' name that is neither makes GetField return Nothing, and the test fails there. Callers use the
  ''' result late bound (.Text, .Checked).
  ''' </summary>
  Shared Function Mbr(ByVal o As Object, ByVal n As String) As Object
    Dim p As PropertyInfo = o.GetType().GetProperty(n, F)
    If p IsNot Nothing Then Return p.GetValue(o)
    Return o.GetType().GetField(n, F).GetValue(o)
  End Function

  ''' <summary>
  ''' Handlers take (sender, e), so callers pass Nothing and the event arguments. An exception
  ''' inside the handler arrives wrapped in a TargetInvocationException.
  ''' </summary>
  Shared Sub Run(ByVal o As Object, ByVal n As String, ByVal ParamArray a() As Object)
    o.GetType().GetMethod(n, F).Invoke(o, a)
  End Sub

  ''' <summary>
  ''' Reads and writes Module1's shared fields by name; these hold the program's global state
  ''' between forms. Plain GetField(n) finds only public fields.
  ''' </summary>
  Shared Property Modv(ByVal n As String) As Object
    Get
      Return GetType(Form1).Assembly.GetType("CfgPos.Module1").GetField(n).GetValue(Nothing)
    End Get
    Set(ByVal v As Object)
      GetType(Form1).Assembly.GetType("CfgPos.Module1").GetField(n).SetValue(Nothing, v)
    End Set
  End Property

  ''' <summary>
  ''' The folder must exist before anything writes CfgPos.txt. Setting modPsw gives btnGrabar a
  ''' known current password, so a test that wants another one must set it after this call.
  ''' </summary>
  Shared Function NewForm() As Form1
    Directory.CreateDirectory("/t/Pos")
    ChDir("/tmp")
    Modv("modPsw") = "1234567890"
    Return New Form1
  End Function

  ''' <summary>
  ''' OnKeyPress is protected, so it is raised by reflection. The control rejects a key by setting
  ''' Handled.
  ''' </summary>
  Shared Function KeyPressHandled(ByVal t As TextBox, ByVal c As Char) As Boolean
    Dim e As New KeyPressEventArgs(c)
    Run(t, "OnKeyPress", e)
    Return e.Handled
  End Function

  <Fact> Sub GrabarWritesLineThatLeerCfgPosReadsBack()
    File.Delete(Cfg)
    Dim f As Form1 = NewForm()
    ' ctxtPswAct matches the password NewForm set, and the new and confirmed passwords agree, so
    ' the save is allowed and the password becomes "abc".
    For Each kv As String() In {({"ctxtPos", "3"}), ({"ctxtLoc", "2"}), ({"ctxtServidor", "SRV1"}), ({"ctxtImpNotas", "LPT1"}),
        ({"ctxtPswAct", "1234567890"}), ({"ctxtPswNue", "abc"}), ({"ctxtPswCnf", "abc"}), ({"txtPluCom", "101"}),
        ({"txtPluLle", "102"}), ({"txtPluDom", "103"}), ({"txtPluAut", "104"}), ({"txtPluCua", "105"}), ({"txtPluCms", "12"}),
        ({"txtDepto", "7"}), ({"txtCms1", "1.50"}), ({"txtCms2", "2.25"}), ({"txtDescBono", "3.00"}), ({"txtCatCms1", "4"}),
        ({"txtCatCms2", "5"}), ({"txtHor1", "0800"}), ({"txtHor2", "2200"}), ({"txtPorPro", "10.00"})}
      Mbr(f, kv(0)).Text = kv(1)
    Next
    For Each c As String In {"chkImp", "chkAju", "chkZro", "chkTab3", "chkFilPorCaj"}
      Mbr(f, c).Checked = True
    Next
    Run(f, "btnGrabar_Click", Nothing, EventArgs.Empty)
    ' The server name is written, but the file must not hold it as plain text.
    Assert.DoesNotContain("SRV1", File.ReadAllText(Cfg))

    Modv("modPsw") = ""
    Dim g As Form1 = NewForm()
    ' NewForm has just reset modPsw, so "abc" afterwards can only have come from the file.
    Run(g, "Leer_CfgPos")
    Assert.Equal("abc", Modv("modPsw"))
    ' Values are compared after Trim, so padding from fixed columns does not matter. "3" comes
    ' back zero-padded as "03".
    For Each kv As String() In {({"ctxtPos", "03"}), ({"ctxtLoc", "2"}), ({"ctxtServidor", "SRV1"}), ({"ctxtImpNotas", "LPT1"}),
        ({"txtPluCom", "101"}), ({"txtPluLle", "102"}), ({"txtPluDom", "103"}), ({"txtPluAut", "104"}), ({"txtPluCua", "105"}),
        ({"txtPluCms", "12"}), ({"txtDepto", "7"}), ({"txtCms1", "1.50"}), ({"txtCms2", "2.25"}), ({"txtDescBono", "3.00"}),
        ({"txtCatCms1", "4"}), ({"txtCatCms2", "5"}), ({"txtHor1", "0800"}), ({"txtHor2", "2200"}), ({"txtPorPro", "10.00"})}
      Assert.Equal(kv(1), Mbr(g, kv(0)).Text.Trim)
    Next
    For Each c As String In {"chkImp", "chkAju", "chkZro", "chkTab3", "chkFilPorCaj"}
      Assert.True(Mbr(g, c).Checked, c)
    Next
  End Sub

  ''' <summary>
  ''' Three refusals in turn: a blank current password, a wrong one, and a right one whose new and
  ''' confirmed passwords differ. None of them may create the file.
  ''' </summary>
  <Fact> Sub GrabarRefusesWrongOrUnconfirmedPassword()
    File.Delete(Cfg)
    Dim f As Form1 = NewForm()
    Mbr(f, "ctxtPswNue").Text = "nueva"
    Mbr(f, "ctxtPswCnf").Text = "nueva"
    Run(f, "btnGrabar_Click", Nothing, EventArgs.Empty)
    Assert.Equal("Contraseña incorrecta...", Mbr(f, "ErrorProv").GetError(Mbr(f, "ctxtPswAct")))
    Mbr(f, "ctxtPswAct").Text = "equivocada"
    Run(f, "btnGrabar_Click", Nothing, EventArgs.Empty)
    Assert.Equal("Contraseña incorrecta...", Mbr(f, "ErrorProv").GetError(Mbr(f, "ctxtPswAct")))
    Mbr(f, "ctxtPswAct").Text = "1234567890"
    Mbr(f, "ctxtPswNue").Text = "nueva"
    Mbr(f, "ctxtPswCnf").Text = "otra"
    Run(f, "btnGrabar_Click", Nothing, EventArgs.Empty)
    Assert.Equal("Las contraseñas son diferentes...", Mbr(f, "ErrorProv").GetError(Mbr(f, "ctxtPswCnf")))
    Assert.False(File.Exists(Cfg))
  End Sub

  ' A first configuration (location blank, checks never clicked) keeps the columns; a value wider
  ' than its column is reported and leaves the file as it was.
  <Fact> Sub GrabarKeepsColumnsAndOldFileOnTooWideValue()
    File.Delete(Cfg)
    ' A check box never clicked leaves mAju Nothing, which the first save must still write in its
    ' column.
    Modv("mAju") = Nothing
    Dim f As Form1 = NewForm()
    Mbr(f, "txtHor1").Text = "0800"
    Mbr(f, "txtPorPro").Text = "10.00"
    Run(f, "btnGrabar_Click", Nothing, EventArgs.Empty)
    Dim g As Form1 = NewForm()
    Run(g, "Leer_CfgPos")
    Assert.Equal("0800", Mbr(g, "txtHor1").Text)
    Assert.Equal("10.00", Mbr(g, "txtPorPro").Text)
    Dim antes As String = File.ReadAllText(Cfg)
    Mbr(g, "txtCms1").Text = "100"
    ' Enter formats the amount first, as a user would, so the value saved is the formatted one,
    ' which is too wide for its column.
    Run(g, "txtCms1_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
    ' Dialogos closes the message box so the modal call returns. Exactly one window, titled
    ' "Error", is expected.
    Assert.Equal({"Error"}, Dialogos(Sub() Run(g, "btnGrabar_Click", Nothing, EventArgs.Empty)))
    Assert.Equal(antes, File.ReadAllText(Cfg))
  End Sub

  <Fact> Sub PasswordDialogOutcomes()
    Modv("modPsw") = "secreta"
    ' Each case gives the typed password, the button, and the expected modAcceso and
    ' modStatusClave. Cancel grants nothing even with the right password.
    For Each c As Object() In {({"secreta", "btnAceptar_Click", True, False}), ({"mala", "btnAceptar_Click", False, True}),
        ({"secreta", "btnCancelar_Click", False, False})}
      Dim p As New frmPassword
      Mbr(p, "txtPsw").Text = c(0)
      Run(p, c(1), Nothing, EventArgs.Empty)
      Assert.Equal(c(2), Modv("modAcceso"))
      Assert.Equal(c(3), Modv("modStatusClave"))
    Next
  End Sub

  <Fact> Sub InputControlsFilterKeys()
    Dim ent As New ControlTextBoxEntero.clase_TextBoxEntero
    Assert.True(KeyPressHandled(ent, "a"c))
    Assert.False(KeyPressHandled(ent, "7"c))
    ' ChrW(8) is Backspace, which the integer box lets through.
    Assert.False(KeyPressHandled(ent, ChrW(8)))
    Dim dec As New ControlTextBoxDecimal.clase_TextBoxDecimal
    Assert.False(KeyPressHandled(dec, "."c))
    dec.Text = "1.5"
    ' A first decimal point is accepted, and a second is rejected once the text already holds one.
    Assert.True(KeyPressHandled(dec, "."c))
    Assert.True(KeyPressHandled(dec, "x"c))
    Assert.False(KeyPressHandled(dec, "2"c))
  End Sub

  <Fact> Sub AmountsFormatAndChecksSetFlags()
    Dim f As Form1 = NewForm()
    Mbr(f, "txtCms1").Text = "5"
    Run(f, "txtCms1_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
    Assert.Equal("5.00", Mbr(f, "txtCms1").Text)
    Mbr(f, "txtDescBono").Text = "x"
    ' Down formats as Enter does, and text that is not a number becomes "0.00".
    Run(f, "txtDescBono_KeyDown", Nothing, New KeyEventArgs(Keys.Down))
    Assert.Equal("0.00", Mbr(f, "txtDescBono").Text)
    Mbr(f, "chkAju").Checked = True
    Mbr(f, "chkTab3").Checked = True
    ' chkAju sets a Module1 flag, while chkTab3 sets a field of the form itself.
    Assert.Equal("1", Modv("mAju"))
    Assert.Equal("1", Mbr(f, "strTab3"))
    Mbr(f, "chkAju").Checked = False
    Mbr(f, "chkTab3").Checked = False
    Assert.Equal("0", Modv("mAju"))
    Assert.Equal("0", Mbr(f, "strTab3"))
  End Sub

  <Fact> Sub ServidorEnterChecksServerFolder()
    Directory.CreateDirectory("/tmp/c/pos")
    File.WriteAllText("/tmp/c/pos/order.que", "")
    ' The UNC-style path the form builds must reach the file just written, or the Enter check
    ' below would fail for reasons unrelated to the form.
    Assert.True(File.Exists("\\tmp\c\pos\order.que"))
    Dim f As Form1 = NewForm()
    Modv("modSvr") = "tmp"
    Mbr(f, "ctxtServidor").Text = "tmp"
    Run(f, "ctxtServidor_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
    ' With server "tmp", the source path becomes \\tmp\c\pos\order.que.
    Assert.Equal("\\tmp\c\pos\order.que", Mbr(f, "strFue"))
  End Sub

End Class
