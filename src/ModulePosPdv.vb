Imports System.Data.SqlClient
Imports System.IO.Ports



''' <summary>
''' Module members are shared by the whole program: each field exists once per process, is visible
''' unqualified from any file in the project, and keeps its value until some code overwrites it;
''' nothing here synchronizes access, so threads that read and write these fields get no locking.
''' </summary>
Module ModulePosPdv

    ''' <summary>
    ''' ChrW(27) yields the single escape control character as a String, so device command sequences
    ''' are built by plain concatenation; ESC &amp; "A" is a two-character string.
    ''' </summary>
    Public ESC As String = ChrW(27)
    ''' <summary>
    ''' ChrW(29) is the ASCII group separator control character, kept as a one-character String like
    ''' ESC so both join with other text directly.
    ''' </summary>
    Public GroupSeparator As String = ChrW(29)

    ''' <summary>
    ''' These start at 1024 by 768; mWidth, mHeight, TimerIntervalSeconds and mTimeOut are the only
    ''' Int32 fields given a value here, and every other Int32 field starts at 0.
    ''' </summary>
    Public mWidth As Int32 = 1024
    Public mHeight As Int32 = 768
    ''' <summary>
    ''' This is given a value at load, unlike most String fields in this module, which start as
    ''' Nothing.
    ''' </summary>
    Public modPswSql As String = "<SQL_PASSWORD>"
    ''' <summary>
    ''' Starts at 15 with no unit conversion applied here; an API taking milliseconds would need 15
    ''' turned into 15000.
    ''' </summary>
    Public TimerIntervalSeconds As Int32 = 15
    Public mResolucion As String
    Public mRes As Int32
    ''' <summary>
    ''' Uninitialized Strings are Nothing, not empty: in Visual Basic modstrBDPdv = "" is True and
    ''' Nothing &amp; "x" gives "x", but a member call such as modstrBDPdv.Trim() throws
    ''' NullReferenceException until something assigns the field.
    ''' </summary>
    Public modstrBDPdv As String
    Public modstrBDCer As String
    Public modstrBDVip As String
    Public modstrBDRfc As String
    Public modstrBDSeg As String
    Public modstrBDCxc As String
    Public modstrBDOpe As String
    Public modstrBDWeb As String
    ''' <summary>
    ''' These eight fields match the eight above by suffix, Pdv through Web, but nothing in this
    ''' module links a pair, so each must be assigned on its own.
    ''' </summary>
    Public modstrcnnBDPdv As String
    Public modstrcnnBDCer As String
    Public modstrcnnBDVip As String
    Public modstrcnnBDRfc As String
    Public modstrcnnBDSeg As String
    Public modstrcnnBDCxc As String
    Public modstrcnnBDOpe As String
    Public modstrcnnBDWeb As String
    Public mPan As Int32
    Public mCerApl As Int32
    ''' <summary>
    ''' Declares indices 0 through 4, five slots, each Nothing at load; reading or writing index 5
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Public mMemo(4) As String
    Public mSalirCta As Int32
    Public mSalirOrd As Int32
    Public mExhPre As Int32
    Public mtipRep As Int32
    Public mCtas As Int32
    Public mPers As Int32
    Public mintComp As Int32
    Public mintCerPag As Int32
    Public mintPunPag As Int32
    Public mEmp As String
    Public mNomEmpL As String
    Public mNomEmpC As String
    Public mCta As String
    Public mCta2 As String
    Public mPer As String
    Public mNot As String
    Public mPos As String
    Public mPosOri As String
    Public mLoc As String
    Public mAut As String
    Public mAut2 As String
    Public mstrEnv As String
    Public mImp As String
    Public mAbr As String
    Public mAbr2 As String
    Public mOrd As String
    Public mPlu As String
    Public mPosCta As String
    Public mPtr As Int32
    Public mPtr2 As Int32
    Public modRep As Int32
    Public mExhRep As Int32
    Public mCdx As Int32
    Public mintFolio As Int32
    Public mintMaxImp As Int32
    Public mCre As Int32
    Public mModCre As Int32
    Public mTel As Int32
    Public mModTel As Int32
    Public mFir As Int32
    Public mBasMan As Int32
    Public mSta As Int32
    Public mHom As Int32
    Public mMuj As Int32
    Public mRei As Int32
    Public modSvrSql As String

    'PARAMETROS TCR

    Public mPs1 As String
    ''' <summary>
    ''' mPs1 through mPs5 are five separate Strings rather than an array, so code cannot loop over
    ''' them by index.
    ''' </summary>
    Public mPs2 As String
    Public mPs3 As String
    Public mPs4 As String
    Public mPs5 As String

    ' PROPIEDAD PLASTIRED
    Public mSvrCxc As String

    Public mNumAlm As String


    Public mTerBan As String
    Public mCodAut As String
    Public mTc As String
    Public mNomBco As String
    Public mCodBco As String
    Public mNumTarj As String
    Public mPlu94199 As String
    Public mNom94199 As String
    Public mVecEmpPos As String
    Public mSvrPos As String
    Public mMsgFolCan As String
    Public mPropDes As String
    Public mEmpleado As String
    Public mCorteEmp As String

    Public mNomPlu As String
    Public mFec As String
    Public mHorario As String
    Public mLic As String
    Public mCar As String
    Public mAbo As String
    Public mEmail As String
    Public mGpo As String
    Public mNomGpo As String
    ''' <summary>
    ''' Boolean fields without an initializer start as False, so every flag here reads as off until
    ''' some code sets it.
    ''' </summary>
    Public mbolSalEmp As Boolean
    Public mBolAutTabPre As Boolean
    Public mbolTarj As Boolean
    Public mbolCobNotSep As Boolean
    Public mStaCtaAut As Boolean
    Public mbolDemBco As Boolean
    Public mbolCredBco As Boolean
    Public mBolHd As Boolean
    Public mNeg_Leyend1 As String
    Public mDirCom_Leyend2 As String
    Public mDirCom2_Leyend3 As String
    Public mNeg_Id As String
    Public mTer_id As String
    Public mFec_Host As String
    Public mLab_label As String
    Public mCre_aprnam As String
    Public mArqc_arqc As String
    Public mintTerId As String
    Public mAid_aid As String
    Public mSeg As String
    Public mComNor As String
    Public mTerInt As String
    ''' <summary>
    ''' Has no matching modstrBD field, unlike the eight cnn fields above.
    ''' </summary>
    Public modstrcnnBDAnv As String


    Public mQRCode As String
    Public mCtaUso As String
    Public mLicCer As String
    Public mLicPun As String
    Public mPluProInc As String
    Public mVecAut As String
    Public mEmpHd As String
    Public mPropPos As String
    Public mNip As String

    ''' <summary>
    ''' Each New DataView exists from load with no Table attached, so Count is 0 and enumeration
    ''' yields no rows until Table is set.
    ''' </summary>
    Public modDataView As New DataView
    Public modDataView2 As New DataView
    Public modDataView3 As New DataView
    Public modDataView4 As New DataView
    Public modDataView5 As New DataView
    Public modDataViewTip As New DataView
    Public modDataViewTipPag As New DataView
    Public modDataViewMsg As New DataView
    Public modDataViewDsc As New DataView
    Public modDataViewCla As New DataView
    Public modDataViewEys As New DataView
    Public modDataViewPro As New DataView
    Public modDataViewIva As New DataView
    Public modDataViewCan As New DataView
    Public modDataViewAnv As New DataView
    Public modDataViewCodbar As New DataView
    Public modDataViewCli As New DataView
    Public modDataViewSalCer As New DataView
    Public modDataViewSalPun As New DataView
    Public modDataViewPag As New DataView
    Public modDataViewProSug As New DataView
    Public modDataViewFir As New DataView
    Public modDataViewTcr As New DataView
    Public modDataViewCdx As New DataView
    ''' <summary>
    ''' Declared without New, these DataViews and the DataTables below are Nothing until assigned,
    ''' so any member access such as Count throws NullReferenceException; test IsNot Nothing first.
    ''' </summary>
    Public mdavCat As DataView
    Public mdavTbt As DataView
    Public mdavTab As DataView
    Public mdavTip As DataView
    Public mdavIva As DataView
    Public mdavImp As DataView
    Public mdavPep As DataView
    Public mdavRef As DataView
    Public mdavMsg As DataView
    Public mdavTpo As DataView
    Public mdavPrg As DataView
    Public mdavEpu As DataView
    Public mdatProSug As DataTable
    Public mdatCli As DataTable
    Public mdatTcr As DataTable
    Public mdatSalCer As DataTable
    Public mdatSalPun As DataTable
    Public mdatCla As DataTable
    Public mdatCodBar As DataTable
    Public mdatCodBarW As DataTable
    Public mdatCodBarQ As DataTable
    Public mNomEmp As String
    Public mDomEmp As String
    Public mColEmp As String
    Public mCiuEmp As String
    Public mRfcEmp As String
    Public mNomEmpCom As String
    Public mVecPdv As String
    Public mVecPlu As String
    Public mstrFolio As String
    Public mNomPos As String
    Public mNomLoc As String
    Public mNomSuc As String
    Public modImpTxt As String
    Public mVecPos As String
    Public mVecEmp As String
    Public mMsg1 As String
    Public mMsg1Aut As String
    Public mCaj As String
    Public mNumPos As String
    Public mNumLoc As String
    ''' <summary>
    ''' Decimal keeps base-10 fractions exact, so 0.1D + 0.2D equals 0.3D, unlike Double; every
    ''' Decimal field here starts at 0.
    ''' </summary>
    Public mdecTc As Decimal
    Public mDecDlls As Decimal
    Public mdecCam As Decimal
    Public mdecSub As Decimal
    Public mdecIva As Decimal
    Public mdecTot As Decimal
    Public mdecPro As Decimal
    Public mdecPro929 As Decimal
    Public mdecCamMn As Decimal
    Public mdecCamDl As Decimal
    Public mdecTotCta As Decimal
    Public mPre As Decimal
    Public mdecTotDeb As Decimal
    Public mdecTotPag As Decimal
    Public mdecPlus As Decimal
    Public mdecPluExt As Decimal
    Public mdecPluAbiCan As Decimal
    Public mdecPluAbiUni As Decimal
    Public mdecImp As Decimal
    Public mdecCobExc As Decimal
    Public mPorCor As Decimal
    Public mdecTotCam As Decimal
    ''' <summary>
    ''' All four Smtp fields are Strings, mPtoSmtp included, so numeric use needs a conversion, and
    ''' CInt on text such as "abc" throws InvalidCastException.
    ''' </summary>
    Public mSvrSmtp As String
    Public mCveSmtp As String
    Public mSegSmtp As String
    Public mPtoSmtp As String
    Public mDeEmi As String
    Public mPswEmi As String
    Public mAsuEmi As String
    Public mMsgEmi As String
    Public mCopia As String
    Public mPac As String
    Public mUsuario As String
    Public mPswUsuario As String
    Public mTabPag As String
    Public mTabIni As String
    Public mStaEmp As String
    Public mStaPos As String
    Public mForNot As String
    Public mSalPer As String
    Public mSalNot As String
    Public mNomCta As String
    Public mAbrNom As String
    Public mintBtn As Int32
    Public mintMsgAut As Int32
    Public mintBtnRes As Int32
    Public mUltCta As Int32
    Public mPanPre As Int32
    Public mBolPanPre As Boolean
    Public mComBascula As Int32
    Public mModBascula As Int32
    Public mImpCons As Int32
    Public mMasOpc As Int32
    Public mImpNot As Int32
    Public mTip As Int32
    Public mPosAut As Int32
    Public mRemAut As Int32
    Public mOpc As Int32
    Public mintMc As Int32
    Public mMinImp As Int32
    Public mNomImpNot As String
    Public mNomImpCom As String
    Public mMotCanc As String
    Public mTitPro As String
    Public mModAbi As String
    Public mPluAbiNom As String
    Public mPluAbiImpCom As String
    Public mBolStaImp As Boolean
    Public mMsgDup As String
    Public mbolCanTel As Boolean
    Public mBolStaNR As Boolean
    Public mBolCancCta As Boolean
    Public mMsgCopCli As String
    Public mIntNum As Int32
    Public mVecSup As String
    Public mPropInc As String
    Public mMsgKon As String
    Public mPswEmp As String
    Public mPswIng As String
    Public mTur As String
    Public mSoloEnv As Int32
    Public mWeb As Int32
    Public mCodBar As String
    Public mCodBarW As String
    Public mCodBarQ As String
    Public mSku As String
    Public mUpc As String
    Public mCli As String
    Public mNomCli As String
    Public mVecCli As String

    'Parametros configuracion pago desde tarjeta de credito
    Public mNumTc As String
    Public mNomTc As String
    Public mExpTc As String

    Public mNum As String
    Public mDes As String
    Public mStaFecVta As String
    Public mNomRep As String
    Public mVendedor As String
    Public mCodSeg As String
    Public mMetCanjPun As String
    Public mMetAcumPun As String

    Public mAutPdv As String
    Public mMsgPro As String

    Public mAlm As String
    Public mNomAlm As String
    Public mHorImp As String

    Public mdecEntEfe As Decimal
    Public mdecSalEfe As Decimal
    Public mdecEfeCob As Decimal
    Public mdecSiCert As Decimal
    Public mdecConCert As Decimal
    Public mdecSfCert As Decimal
    Public mdecSfPun As Decimal
    Public mdecProEfe As Decimal
    Public mdecProTar As Decimal
    Public mdecImpTc As Decimal
    Public mdecAmtTc As Decimal
    Public mdecTipTc As Decimal
    ''' <summary>
    ''' A Date field with no initializer holds DateTime.MinValue, which compares earlier than any
    ''' other date, so an unset value always loses a later-than test.
    ''' </summary>
    Public mFecSal As Date
    Public mdecCmsGrl As Decimal
    Public mdecCms1 As Decimal
    Public mdecCms2 As Decimal
    Public mdecCms3 As Decimal
    Public mdecCmsDsc As Decimal
    Public mdecSalCert As Decimal
    Public mdecSalPunt As Decimal
    Public mdecCort As Decimal
    Public mdecSalAnt As Decimal
    Public mDisp As Decimal
    Public mdecCmbCub As Decimal
    Public mdecCms As Decimal
    Public mSuc As String
    Public mSvrCer As String
    Public mSvrRec As String
    Public mSvrRfc As String
    Public mSvrOpe As String
    Public mSvrWeb As String
    Public mNumCert As String
    Public mTarjPun As String


    Public mProRep As String
    Public mTipAut As String
    Public mPro As String
    Public mNomPro As String
    Public mNomProL As String
    Public mMailEmp As String
    Public mHor1 As String
    Public mHor2 As String
    Public mDesTel As String
    Public mPluAp As String
    Public mMsgRep As String
    Public mCnxBdVip As Int32
    Public mCnxBdCer As Int32
    Public mCnxBdRfc As Int32
    Public mNumCheques As Int32
    Public mAct As Int32
    Public mCatPlu As Int32
    Public mCuarto As Int32
    Public mSelProRep As Int32
    Public mSalir As Int32
    Public mTabPre As Int32
    Public mAsiNomDes As Int32
    Public mCtaAut As Int32
    Public mTipMsg As Int32
    Public mSelEs As Int32
    Public mTotFolCan As Int32
    Public mCtaW As Int32
    Public mTipCli As Int32
    Public mUsa As Int32
    Public mEnUnaNota As Int32
    Public mSilla As Int32
    Public mTiempo As Int32
    Public mImpLoc As Int32
    Public mintMaxCta As Int32
    Public mTrnFe As Int32
    Public mtestEnv As Int32
    Public mintRed As Int32
    Public mNotSep As Int32
    Public mNotAud As Int32
    Public mStaDlls As Int32
    Public mintRsv As Int32
    Public mdecChe As Decimal
    Public mdecTotPesos As Decimal
    Public mdecTotDeclarado As Decimal
    Public mdecTotCobrado As Decimal
    ''' <summary>
    ''' These Decimals start at 0, so a test such as amount &gt; mLimCta is True for any positive
    ''' amount until real values are loaded.
    ''' </summary>
    Public mLimCta As Decimal
    Public mMaxEfe As Decimal
    Public mEfeCaj As Decimal
    Public mPorIva As Decimal
    Public mdecImpPag As Decimal
    Public mdecImpCam As Decimal
    Public mImpFolCan As Decimal
    Public mPropPorc As Decimal
    Public mMaxCre As Decimal
    Public mImpW As Decimal
    Public mintFol As Int32
    Public mintCtaCanc As Int32
    Public mintCtaCort As Int32
    Public mintNot As Int32
    Public mintNotSep As Int32
    Public mintPluSepNot As Int32
    Public mintCancCta As Int32
    Public mintCancPlu As Int32
    Public mintTransfCta As Int32
    Public mintTransfPlu As Int32
    Public mintFolMod As Int32
    Public mPdf As Int32
    Public mintCtaAbi As Int32
    ''' <summary>
    ''' mstrFolIni and mstrFolFin are Strings while mintFol and mintFolio are Int32; comparing the
    ''' Strings with = or &lt; uses text order, where "10" sorts before "9".
    ''' </summary>
    Public mstrFolIni As String
    Public mstrFolFin As String
    Public mTabIvaG As String
    Public mVtaTot As Decimal
    Public mdecCortDesc As Decimal
    Public mdecCanc As Decimal
    Public mdecTransf As Decimal
    Public mdecPorProp As Decimal
    Public mdecProEje As Decimal
    Public mdecAnticip As Decimal
    ''' <summary>
    ''' mDsc1 through mDsc5 are five distinct Decimals, each 0 at load.
    ''' </summary>
    Public mDsc1 As Decimal
    Public mDsc2 As Decimal
    Public mDsc3 As Decimal
    Public mDsc4 As Decimal
    Public mDsc5 As Decimal
    Public mdecIvaT As Decimal
    Public mintEntEfe As Int32
    Public mintSalEfe As Int32
    Public mintAntici As Int32
    Public mintVtaCer As Int32
    Public mdatFecVta As DateTime
    Public mdecVtaCer As Decimal
    Public mdecCob As Decimal
    Public mdecVtaUltDia As Decimal
    Public mdecVtaUltSem As Decimal
    Public mdecVtaUltMes As Decimal
    Public mdecVtaUltAno As Decimal
    Public mdecProInc As Decimal
    ''' <summary>
    ''' port and bauds start as Nothing and 0 and are not tied to mySerialPort here; they act only
    ''' if copied into its PortName and BaudRate, and BaudRate rejects 0 with
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public port As String
    Public mImpSvr As String
    Public mRep As String
    Public bauds As Int32
    ''' <summary>
    ''' Because module members are in scope across the project, a local or parameter named count in
    ''' any method hides this field within that method.
    ''' </summary>
    Public count As Int32


    ''' <summary>
    ''' Built once at load with the library defaults of COM1, 9600 baud, 8 data bits, no parity and
    ''' one stop bit, and left closed; being shared, a second Open on it while open throws
    ''' InvalidOperationException, as does changing PortName while open.
    ''' </summary>
    Public mySerialPort As New System.IO.Ports.SerialPort
    ''' <summary>
    ''' Starts at 160 rather than 0; nothing in this module applies it to mySerialPort, whose
    ''' ReadTimeout stays infinite until set.
    ''' </summary>
    Public mTimeOut As Int32 = 160
    Public mAlto As Int32
    Public mAncho As Int32
    ''' <summary>
    ''' Like mFecSal, starts at DateTime.MinValue until assigned.
    ''' </summary>
    Public mFecImp As Date
    Public mTknCash As String
    Public mLeyTkn As String
    Public mDesPlu As String
    Public mNumNotas As Int32
    Public mBtnSalir As Int32
    Public mBtnImpTod As Int32
    Public mTit As Int32
    Public mRepAc As Int32
    Public mSec As Int32
    Public mintMin1 As Int32
    Public mintMin2 As Int32
    Public mPunReq As Int32
    Public mCanPes As Int32
    Public mTkt As Int32
    Public mCnxBdCxc As Int32
    Public mCnxBdOpe As Int32
    Public mCnxBdWeb As Int32
    Public mdecTotCob As Decimal
    Public mdecTotAbi As Decimal
    Public mdecPagos As Decimal
    Public mPromCta As Decimal
    Public mPromPer As Decimal
    Public mPorHom As Decimal
    Public mPorMuj As Decimal
    Public mdecVtaTot As Decimal
    ''' <summary>
    ''' Nine numbered Decimal fields, 91 through 99, not an array; choosing one by a number needs
    ''' explicit branching such as Select Case.
    ''' </summary>
    Public mdec91 As Decimal
    Public mdec92 As Decimal
    Public mdec93 As Decimal
    Public mdec94 As Decimal
    Public mdec95 As Decimal
    Public mdec96 As Decimal
    Public mdec97 As Decimal
    Public mdec98 As Decimal
    Public mdec99 As Decimal
    Public mdecTotNota As Decimal
    Public mbolES As Boolean
    Public mBolNotAsig As Boolean
    Public mbolDupCob As Boolean
    Public mbolDupDeb As Boolean
    Public mBolDupVel As Boolean
    Public modClaveUsuarioAcceso As String
    Public modNombreUsuarioAcceso As String
    Public mNomCaj As String
    Public mNomTip As String
    Public mMsg As String
    Public mMsgCam As String
    Public mServerPos As String
    Public mNota As String
    Public mNumNota As String
    Public mVen As String
    Public mNomVen As String
    Public mCertificado As String
    Public mSaldo As String
    Public mPuntos As String
    Public mFuente As String
    Public mNom5 As String
    Public mEmp5 As String
    Public mCajPro As String
    Public mPtrUltCtaSel As String
    Public modVersionSoftware As String
    Public modNombreEmpresa As String
    ''' <summary>
    ''' Nothing until assigned; passing it as is to System.IO.Path.Combine throws
    ''' ArgumentNullException.
    ''' </summary>
    Public mPathPdf As String


End Module
