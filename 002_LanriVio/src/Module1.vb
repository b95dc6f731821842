' Holds the application's process-wide state as public module fields: connection and database
' names, license data, report and sale totals, folder paths and working arrays, which any form can
' read or write without qualifying them. The module has no methods. It only declares these fields
' and gives some of them starting values, so what a field holds at any moment depends on whichever
' code assigned it last. Initializers run once, when the module is first touched, which ties the
' drive-based paths to the working directory at that moment. The structures at the end group
' strings into record shapes whose fields are all public.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Module Module1

#Region ""

    ''' <summary>
    ''' Fields declared without an initializer start at their type's default: Nothing for String, 0
    ''' for Integer and Decimal, False for Boolean and DateTime.MinValue for DateTime. Code that
    ''' reads one before it is set gets that default, and calling a member on a Nothing string
    ''' throws NullReferenceException.
    ''' </summary>
    Public modSvrSql As String

    Public modNomSvrSql As String

    Public modPswSql As String

    Public modAccBd As String

    Public modAccBD2 As String

    Public modCnx As String

    Public modstrcnnBDAvt As String

    Public modstrBDAvt As String

    Public modNombreEmpresa As String = "Ejemplo Soft" 'Nombre de la Empresa

    Public modPrm As String = "PRMPOS2.DAT" ' Archivo de parametros

    Public modLongReg As Integer = 94

    Public mintLongLic As Integer = 1024

    Public mintLongTem As Integer = 1024

    Public mdblLic As Decimal

    Public modMac As String

    Public modEmp As String

    Public modEmpresa As String

    Public modPos As String

    Public modSvr As String

    Public modImp As String

    Public modImpn As String

    Public modTar As String

    Public modLoc As String

    Public modCon As String

    Public modComputername As String

    Public modReg As String

    Public modFue As String

    Public modDes As String

    Public modPosb As String

    Public modPosx As String

    Public modLocx As String

    Public modAcceso As Boolean

    Public modPsw As String

    Public modAno As String

    Public modCancela As Boolean

    Public mLicPc As String

    Public mLicAutPc As String

    Public modClaveLicencia As String

    ''' <summary>
    ''' Declared with upper bound 10, so it holds eleven strings at indexes 0 through 10, each
    ''' Nothing until assigned; a loop written For i = 0 To 10 covers every slot.
    ''' </summary>
    Public modLicMacAdr(10) As String

    Public modCodigo As String

    Public modAutorizaciones As String

    Public modRemAut As String

    Public mNumTar As String

    Public modStatusClave As Boolean


    ''' <summary>
    ''' mdatVta starts at DateTime.MinValue and the eight password strings after it start as
    ''' Nothing, so a test for whether one has been filled in has to compare against those defaults.
    ''' </summary>
    Public mdatVta As DateTime
    Public mPswUsr As String
    Public mPswDoc As String
    Public mPswSft As String
    Public mPswUti As String
    Public mPswSql As String
    Public mPswBd As String
    Public mPswSrv As String
    Public mPswLic As String


    Public mPathUrl As String
    Public mstrUrl As String
    Public mstrPathSvrSqlSft As String

    ''' <summary>
    ''' A field of its own, separate from mLicPc above; the names differ only in prefix, and
    ''' assigning one leaves the other unchanged.
    ''' </summary>
    Public modLicPc As String
    Public mMsgLic As String
    ''' <summary>
    ''' Typed String, unlike the Boolean field after it, so it starts as Nothing rather than False.
    ''' </summary>
    Public mBolErrorSS As String
    Public mErrorLeerSvr As Boolean
    Public modCnr As String

    Public modAutorizacionesDemo As String
    Public modManualSis As String
    Public modPathMan As String
    Public mFecVal As String
    Public mCod As String
    Public mCve As String

    Public mExisteLicSs As Boolean
    Public mBolValUtiKeyDoc As Boolean

    Public mSta As String
    Public modRep As Integer
    Public mintRep As Integer

    Public mPluCom As String
    Public mPluLle As String
    Public mPluDom As String
    Public mPluAut As String
    Public mPluCua As String

    Public mTit As String
    Public mOrd As String

    Public mPluCms As String
    Public mPluCmsMro As String
    Public mNumCms As String
    Public mNomCms As String
    Public mPluCms1 As String
    Public mPluCms2 As String
    Public mAju As String
    Public mPluDescBono As String
    Public mCatCms1 As String
    Public mCatCms2 As String

    Public mCaj As String

    ''' <summary>
    ''' Each database name appears here twice, once with cnn after the prefix and once without, like
    ''' the Avt pair declared earlier; nothing here keeps the two fields of a pair in step. VB
    ''' identifiers ignore case, so the Cnn and cnn spellings are interchangeable, and a new field
    ''' that differs from one of these only in case would be a duplicate declaration.
    ''' </summary>
    Public modstrBDSEG As String
    Public modstrCnnBDSEG As String
    Public modstrBDOpe As String
    Public modstrcnnBDOpe As String
    Public modstrBDNom As String
    Public modstrcnnBDNom As String
    Public modstrBDCNR As String
    Public modstrCnnBDCNR As String
    Public modstrBDCxp As String
    Public modstrcnnBDCxp As String
    Public modstrBDCnt As String
    Public modstrcnnBDCnt As String

    Public modNumLoc As String
    Public modNomLoc As String
    Public modAvtLoc As String
#End Region


#Region "Helps"

    Public modStrFol As String
    Public modStrCta As String
    Public modStrLoc As String
    Public modStrAbr As String
    Public modStrNom As String
    Public modStrPos As String
    Public modStrPer As String
    Public modIntPer As Integer
    Public modClavePlu As String
    Public modNombrePlu As String
    Public modClaveAud As String
    Public modStrHor As String
    Public modDatVenta As DateTime

#End Region

#Region "Logos"

    Public modPathSvrSieSqlHtp As String
    Public modPathCarpPcHtp As String
    Public modPathCarpSvrSieHtp As String
    Public modArchHtp As String
    Public modTitHtp As String
    ''' <summary>
    ''' Holds one System.Drawing.Image for the whole process. Image is disposable and the module
    ''' never disposes it, so an instance whose reference is replaced without disposing it is left
    ''' to the finalizer.
    ''' </summary>
    Public modImagen As System.Drawing.Image
    Public modstrImagen As String
    Public modConVta As String
    Public modAccesoAutorizado As Boolean
    Public modNombreUsuario As String
    Public mSup As String
    Public mCat As String
    Public mSub As String
    Public mPlu As String
    Public modVecTit As String

    Public modLogoSierra As String
    Public modLogoGrande As String
    Public modLogoChico As String
    Public modLogoSolo As String
    Public modSierraNet As String
    ''' <summary>
    ''' Starts as Nothing and is distinct from modPathPdf further down, which has a drive-based
    ''' default.
    ''' </summary>
    Public mPathPdf As String

#End Region

#Region "Claves"

    Public modClaveRep As String
    Public modClaveIns As String
    Public modClaveNom As String
    Public modClaveUco As String
    Public modClaveBas As String
    Public modClaveRec As String
    Public modGpoSel As String
    Public modMarTip As String

#End Region

    Public modPorc As String
    Public modClaveUpc As String
    Public modCanImp As String
    Public modConcContab As String
    Public modClaveEmp As String
    Public modVecEys As String
    Public modVecAvt As String
    Public modPassword As String
    Public modPasswordAcceso As String
    Public modClaveUsuario As String
    Public modClaveDep As String
    Public modClavePue As String
    Public mFecVtaOrd As String
    ''' <summary>
    ''' modPathVenta starts with the same value as modPathVentaStd. The fields ending in 2 name the
    ''' same folders with forward slashes and no drive letter.
    ''' </summary>
    Public modPathVenta As String = "C:\BDrive\ZBack"
    Public modPathVenta2 As String = "/BDrive/ZBack"
    Public modPathVentaStd As String = "C:\BDrive\ZBack"
    ''' <summary>
    ''' This value and modPathVentaRes2 end with a slash, so a file name can be appended directly;
    ''' modPathVenta2 has no trailing slash and needs a separator added first.
    ''' </summary>
    Public modPathVentaStd2 As String = "/BDrive/ZBack/"
    Public modPathVentaRes As String = "C:\BDrive\ZBack2"
    Public modPathVentaRes2 As String = "/BDrive/ZBack2/"
    Public modClaveUsuarioAcceso As String
    Public modNombreUsuarioAcceso As String
    Public modTipo As String
    Public modAloDes As String
    Public modTipCxp As String
    Public mMsgDa As String
    Public mEma As String
    Public mCC As String
    Public mCC1 As String
    Public mCC2 As String
    Public mCC3 As String
    Public modOpciones As String
    Public modFecImp As String
    Public modFecSta As String
    Public modPolCheck As String
    Public modFecha As String
    Public modFechaVta As String
    Public modVectorAnos As String
    Public modVecSel As String
    Public modClaveGpo As String
    Public modClaveSel As String
    Public modStrSort As String
    Public modStrFiltro As String
    Public modClave As String
    Public modNol As String
    Public modNoc As String
    Public modRepSnc As Integer
    Public modRepBas As Integer
    Public modRepRec As Integer

    Public modStaRep As Integer
    Public modTip As Integer

    Public modRecVer As Integer
    Public modRecPv As Integer
    Public modRecMc As Integer
    Public modTotRec As Integer

    Public mTip As Integer

    Public modInsMp As Integer
    Public modInsMo As Integer
    Public modInsEq As Integer
    Public modBas As Integer
    Public modIns As Integer
    Public modAli As Integer
    Public modBeb As Integer
    Public modTotPlus As Integer
    Public modPlus As Integer
    Public modTipCom As Integer
    Public modInsTot As String
    Public modClaveIva As String
    Public modTip2 As String

    Public modGrupo As String
    Public modNombreGrupo As String
    Public modClaveCiudad As String
    Public modClavePol As String
    Public mNomTar As String
    Public modClaveAlm As String
    Public modClaveCnt As String
    Public modNomCta As String
    Public modVecCC As String
    Public modCtaContab As String

    Public modCtaIva As String
    Public modNomCtaIva As String
    Public modClavePedimento As String
    Public modCtaComPrv As String
    Public modNomComPrv As String
    Public modClaveTip As String
    Public modClaveZon As String
    Public modClaveTri As String
    Public modFecPol As String
    Public modCtaFle As String
    Public modNomCtaFle As String
    Public mRep As String
    Public modRepIns As Integer
    Public modBan As Integer
    Public modTipIns As Integer
    Public mintTip As Integer
    Public mFec As DateTime

    Public mSvrSmtp As String
    Public mCveSmtp As String
    Public mSegSmtp As String
    Public mPtoSmtp As String
    Public mDeEmi As String
    Public mPswEmi As String
    Public mAsuEmi As String
    Public mMsgEmi As String
    Public mCopia As String
    Public mNum As String
    Public mMsgNum As String
    Public modAutorizaLicencia As Boolean

    Public modBalRes As String
    Public modCtaRes As String
    Public modCtaAju As String

    Public modStaExhRep As String
    Public modTit As String
    Public modSalPrm As String
    Public modSalPrmDia As String
    Public modVecSup As String
    ''' <summary>
    ''' Three numbered sets, 0 to 2, of the same five strings are declared as separate scalars; a
    ''' loop cannot index them, so each set must be named explicitly.
    ''' </summary>
    Public modEmp0 As String
    Public modDom0 As String
    Public modCol0 As String
    Public modCiu0 As String
    Public modRfc0 As String
    Public modEmp1 As String
    Public modDom1 As String
    Public modCol1 As String
    Public modCiu1 As String
    Public modRfc1 As String
    Public modEmp2 As String
    Public modDom2 As String
    Public modCol2 As String
    Public modCiu2 As String
    Public modRfc2 As String
    Public modVecPrm As String
    Public modVecRep As String
    Public modIva As String
    Public modIvaInc As String
    Public modFechas As String
    Public modTitRep As String
    Public modTitRep2 As String
    Public modTitRep3 As String
    ''' <summary>
    ''' Decimal, while modIva above is String; they are separate fields and nothing here converts
    ''' one into the other.
    ''' </summary>
    Public modDecIva As Decimal
    Public modDecUsoHer As Decimal
    Public modDecInd As Decimal
    Public modPctoMin As Decimal
    Public modPctoMax As Decimal
    Public modRecMin As Decimal
    Public modRecMax As Decimal
    Public modDecTca As Decimal
    Public modDecProp As Decimal
    Public modNomMes As String
    Public modDia As String
    Public modMesOpe As String
    Public modVecAud As String

    Public modExhPol As String

    Public modClavePrv As String
    Public modDias As String
    Public modUrl As String

    Public modClaveCta As String
    Public modNombreCta As String
    Public modDom As String
    Public modCol As String
    Public modCiu As String
    Public modRfc As String
    Public modFol As String
    Public modFolDg As String
    Public modFolMa As String
    Public modRepPer As String
    Public modNomRepPer As String
    Public modGpo As String
    Public modNomGpo As String
    Public modSel As String
    Public modNomSel As String
    Public modImptxt As String
    Public modVecCom As String
    Public modVecFac As String
    Public modAud As String
    Public mMsg As String
    Public modDecIvaLoc As Decimal
    Public modDecIvaPc As Decimal
    Public modIvaLoc As Decimal
    Public modIvaPc As Decimal

    ''' <summary>
    ''' Decimal fields from here on start at 0. A running sum that adds onto one of them keeps
    ''' whatever the last calculation left, because nothing here resets it.
    ''' </summary>
    Public mdec91 As Decimal
    Public mdec92 As Decimal
    Public mdec93 As Decimal
    Public mdec94 As Decimal
    Public mdec98 As Decimal
    Public mdec99 As Decimal
    Public mdecPro As Decimal
    Public mdecEfeNet As Decimal
    Public mTipCam As Decimal
    Public mdecPesos As Decimal
    Public mdecDlls As Decimal
    Public mTc As Decimal
    Public mPesos As Decimal
    Public mDlls As Decimal

    Public modDecSubNot As Decimal
    Public modDecIvaNot As Decimal
    Public modDecProNot As Decimal
    Public modDecTotNot As Decimal
    Public modDecPagNot As Decimal
    Public modDecCamNot As Decimal
    Public modDecPgoNot As Decimal
    Public modTca As Decimal
    Public modDecTot As Decimal
    Public modAlmCom As String
    Public modAlmVta As String
    Public modAdu As String
    Public modMoneda As String
    Public modFiltros As String
    Public modCtaAlm As String
    Public modNombre As String
    Public modStaRei As String
    Public modClaveTipPol As String
    Public modNomTipPolPro As String

    Public modStaCnx As String
    Public modFtp As String


    Public modTotPlu As Integer
    Public modCli As Integer
    Public modCatPlu As Integer
    Public modConc As Integer

    Public modDecTotVta As Decimal
    Public modDecTotAju As Decimal
    Public modDecTotIva As Decimal
    Public modDecTotVenta As Decimal
    Public modDecPorAju As Decimal
    Public modDecVtaNet As Decimal
    Public modDecCobrado As Decimal
    Public modDecCambio As Decimal
    Public modDecPropina As Decimal
    Public modDecCobradoNeto As Decimal
    Public modDecComprobado As Decimal
    ''' <summary>
    ''' These modNN fields are independent of the mdecNN fields above, and the two sets cover
    ''' different numbers: 97 appears only here and 94 only there.
    ''' </summary>
    Public mod91 As Decimal
    Public mod92 As Decimal
    Public modDepositos As Decimal
    Public mod93 As Decimal
    Public mod97 As Decimal
    Public mod98 As Decimal
    Public mod99 As Decimal
    Public modDocumentos As Decimal
    Public modDecVentaNeta As Decimal
    Public modDecVentaIva As Decimal
    Public modDecVentaTotal As Decimal
    Public modDecVentas As Decimal
    Public modDecAbierto As Decimal
    Public modPrmCli As Decimal
    Public modCanc As Decimal
    Public modLoca As String
    ''' <summary>
    ''' The Cla, Cor, Pco and Tip values each come in five numbered copies, 1 through 5, held as
    ''' separate scalars rather than arrays, so code that handles them must name each copy.
    ''' </summary>
    Public modStrCla1 As String
    Public modStrCla2 As String
    Public modStrCla3 As String
    Public modStrCla4 As String
    Public modStrCla5 As String
    Public modDecCla1 As Decimal
    Public modDecCla2 As Decimal
    Public modDecCla3 As Decimal
    Public modDecCla4 As Decimal
    Public modDecCla5 As Decimal
    Public modDecCor1 As Decimal
    Public modDecCor2 As Decimal
    Public modDecCor3 As Decimal
    Public modDecCor4 As Decimal
    Public modDecCor5 As Decimal
    Public modDecPco1 As Decimal
    Public modDecPco2 As Decimal
    Public modDecPco3 As Decimal
    Public modDecPco4 As Decimal
    Public modDecPco5 As Decimal
    Public modDecTip1 As Decimal
    Public modDecTip2 As Decimal
    Public modDecTip3 As Decimal
    Public modDecTip4 As Decimal
    Public modDecTip5 As Decimal
    ''' <summary>
    ''' Separate from mdecEntEfe and mdecSalEfe a few lines below; writing one pair does not update
    ''' the other.
    ''' </summary>
    Public modDecEntEfe As Decimal
    Public modDecSalEfe As Decimal
    Public mdecTotCob As Decimal
    Public mdecTotVta As Decimal
    Public mdecTotAbi As Decimal
    Public modDecTotCan As Decimal
    Public modDecTotPor As Decimal
    Public modDecTotNet As Decimal
    Public modDecTotVtaAnt As Decimal
    Public modDecVtaTotal As Decimal
    Public mdecEntEfe As Decimal
    Public mdecSalEfe As Decimal
    Public modRango As String

    Public modNumPluX As String
    Public modNomPluX As String
    Public modEmpleado As String
    Public modTarjeta As String
    Public modHrs As String

    Public mExhImp As String
    Public mZro As String
    Public mExhZro As String

    Public mFilPorCaj As String

    Public mPorPro As String

    Public mSvr As String = "posserver.example"
    Public modPswSqlNew As String = "YOUR_SQL_PASSWORD"
    Public modSa As String = "sa"
    Public modPathUrl As String = ""

    ''' <summary>
    ''' Mid(CurDir(), 1, 2) keeps the first two characters of the working directory, the drive
    ''' letter and colon. With a working directory of D:\Pos\Bin, this yields D:\TrfNom. The value
    ''' is computed once, at module initialization, so changing the working directory later does not
    ''' move these paths.
    ''' </summary>
    Public mstrPathNom As String = Mid(CurDir(), 1, 2) & "\TrfNom"
    Public mstrPathAvt As String = Mid(CurDir(), 1, 2) & "\TrfAvt"
    Public mstrPathTrf As String = Mid(CurDir(), 1, 2) & "\TrfCnr\Transf"
    Public mstrPathBak As String = Mid(CurDir(), 1, 2) & "\TrfCnr\Baks"

    Public modPathLics As String = Mid(CurDir(), 1, 2) & "\EjemploLics"
    Public modSistema As String = "25"
    Public modMaxSistemas As Integer = 50

    Public intLongReg As Integer = 1024

    ''' <summary>
    ''' These folder fragments start with a backslash and carry no drive, so they become full paths
    ''' only after a drive or root is put in front. Path.Combine treats them as rooted: combining
    ''' C:\Base with \Ejemplo Soft returns just \Ejemplo Soft.
    ''' </summary>
    Public modPathDirSie As String = "\Ejemplo Soft"

    Public modPathDirUti As String = "\Utilerias EJEMPLO\Utilerias de Base de Datos SQL"
    Public modPathDirIns As String = "\Costos\Insumos"
    Public modPathDirRec As String = "\Costos\Recetas"

    ''' <summary>
    ''' The docs fragments nest, with BitMaps under the docs folder and Insumos, Recetas and
    ''' Empleados under BitMaps, all still without a drive.
    ''' </summary>
    Public modPathSierraDocs As String = "\EjemploDocs"
    Public modPathSierraDocsBitMaps As String = "\EjemploDocs\BitMaps"
    Public modPathInsumos As String = "\EjemploDocs\BitMaps\Insumos"
    Public modPathRecetas As String = "\EjemploDocs\BitMaps\Recetas"
    Public modPathEmpleados As String = "\EjemploDocs\BitMaps\Empleados"
    Public modVersionSoftware As String = "Feb-2009"

    ''' <summary>
    ''' A single DataView created at initialization with no Table attached; its Table stays Nothing
    ''' until a caller assigns one, and every form that uses it shares the same filter and sort.
    ''' </summary>
    Public modDataView As New DataView
    ''' <summary>
    ''' Unlike the fragments above, these three include the drive taken from CurDir, so they are
    ''' absolute from the start.
    ''' </summary>
    Public modPathImag As String = Mid(CurDir(), 1, 2) & "\EjemploDocs\Imag"
    Public modPathPdf As String = Mid(CurDir(), 1, 2) & "\EjemploDocs\Pdf"
    Public modPathBD As String = Mid(CurDir(), 1, 2) & "\EjemploBD"

    ''' <summary>
    ''' Each of these eight arrays has upper bound 8, giving nine elements at indexes 0 through 8,
    ''' so an index valid in one is valid in all of them. String slots start as Nothing and numeric
    ''' slots at 0, and index 9 raises IndexOutOfRangeException.
    ''' </summary>
    Public modPlu() As String = New String(8) {}
    Public modNomPlu() As String = New String(8) {}
    Public modIntCant() As Integer = New Integer(8) {}
    Public modDecPorcVta() As Decimal = New Decimal(8) {}
    Public modDecVta() As Decimal = New Decimal(8) {}
    Public modDecVtaNeta() As Decimal = New Decimal(8) {}
    Public modDecCort() As Decimal = New Decimal(8) {}
    Public modDecPorcCort() As Decimal = New Decimal(8) {}
    ''' <summary>
    ''' These two hold six strings each, at indexes 0 through 5, a smaller bound than the arrays
    ''' above.
    ''' </summary>
    Public modHr1() As String = New String(5) {}
    Public modHr2() As String = New String(5) {}

#Region "Registros"

    ''' <summary>
    ''' Inside a Structure, fields declared with Dim are Public, so callers can read and write every
    ''' field here; a default instance has each String field set to Nothing.
    ''' </summary>
    Public Structure LicenciaTemporal
        Dim Licencia As String
        Dim NombreFiscal As String
        Dim Codigo As String
    End Structure

    ''' <summary>
    ''' This structure and six later ones each wrap a single String. As value types they are copied
    ''' on assignment, although both copies then refer to the same string.
    ''' </summary>
    Public Structure RegistroLicPc
        Dim RegLicPc As String
    End Structure

    Public Structure RegEmpresa
        Dim strNombreEmpresa As String
    End Structure

    Public Structure RegistroFecha
        Dim RegFec As String
    End Structure

    ''' <summary>
    ''' Holds thirteen String fields. The first three share names and order with LicenciaTemporal,
    ''' but the two are distinct types, so one cannot be assigned to the other without copying field
    ''' by field.
    ''' </summary>
    Public Structure RegistroLicencia
        Dim Licencia As String
        Dim NombreFiscal As String
        Dim Codigo As String
        Dim Clave As String
        Dim Autorizaciones As String
        Dim StatusPrueba As String
        Dim FechaPrueba As String
        Dim NumeroAut As String
        Dim NumeroSta As String
        Dim NumRemAut As String
        Dim LicPc As String
        Dim Cnx As String
        Dim ValidBin As String
    End Structure

    Public Structure RegistroParametro
        Dim Registro As String
    End Structure

    Public Structure RegistroTem
        Dim RegTem As String
    End Structure

    ''' <summary>
    ''' RegistroParametro and RegistroCnt both name their field Registro but are different types, so
    ''' a value of one cannot be passed where the other is expected.
    ''' </summary>
    Public Structure RegistroCnt
        Dim Registro As String
    End Structure

    Public Structure RegistroServidor
        Dim RegistroSql As String
    End Structure

#End Region

End Module
