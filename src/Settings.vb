''' <summary> プロジェクトの設定クラス </summary>

<Serializable()> _
Public Class Settings

    ''' <summary> ユーザID </summary>
    Public Property UserID() As String
        Get
            ' Like every property in this class, UserID is a plain public read/write wrapper over
            ' a private field. XmlSerializer reads and writes the public properties, while
            ' BinaryFormatter copies the private fields. A new setting therefore needs both the
            ' property and its backing field to survive both formats.
            Return Me._UserID
        End Get
        Set(ByVal value As String)
            Me._UserID = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so callers can compare or concatenate it
    ''' before any file is loaded. The same holds for every string field initialised to "".
    ''' </summary>
    Private _UserID As String = ""

    ''' <summary> ユーザKey </summary>
    Public Property UserKey() As String
        Get
            Return Me._UserKey
        End Get
        Set(ByVal value As String)
            Me._UserKey = value
        End Set
    End Property
    Private _UserKey As String = ""

    ''' <summary> 有料版ID </summary>
    Public Property ExpandedID() As String
        Get
            Return Me._ExpandedID
        End Get
        Set(ByVal value As String)
            Me._ExpandedID = value
        End Set
    End Property
    ''' <summary>
    ''' ExpandedID and ExpandedKey default to empty, as UserID and UserKey do. This class only
    ''' stores them and never checks or links them.
    ''' </summary>
    Private _ExpandedID As String = ""

    ''' <summary> 有料版Key </summary>
    Public Property ExpandedKey() As String
        Get
            Return Me._ExpandedKey
        End Get
        Set(ByVal value As String)
            Me._ExpandedKey = value
        End Set
    End Property
    Private _ExpandedKey As String = ""

    ''' <summary> ソフトウェア機能Flag </summary>
    Public Property ExpandedFlag() As Boolean
        Get
            Return Me._ExpandedFlag
        End Get
        Set(ByVal value As Boolean)
            Me._ExpandedFlag = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False while SharewareFlag defaults to True. A freshly created instance starts
    ''' with this flag off and the shareware flag on until a loaded file says otherwise.
    ''' </summary>
    Private _ExpandedFlag As Boolean = False

    ''' <summary> シェアウェアフラグ </summary>
    Public Property SharewareFlag() As Boolean
        Get
            Return Me._SharewareFlag
        End Get
        Set(ByVal value As Boolean)
            Me._SharewareFlag = value
        End Set
    End Property
    Private _SharewareFlag As Boolean = True

    ''' <summary> ソフトウェアID </summary>
    Public Property SoftwareID() As Integer
        Get
            Return Me._SoftwareID
        End Get
        Set(ByVal value As Integer)
            Me._SoftwareID = value
        End Set
    End Property
    ''' <summary>
    ''' Default of 48, written out with the rest of the settings; a loaded file replaces it with the
    ''' saved value.
    ''' </summary>
    Private _SoftwareID As Integer = 48

    ''' <summary> メジャーバージョン番号 </summary>
    Public Property MajorVersionNo() As Integer
        Get
            Return Me._MajorVersionNo
        End Get
        Set(ByVal value As Integer)
            Me._MajorVersionNo = value
        End Set
    End Property
    Private _MajorVersionNo As Integer = My.Application.Info.Version.Major

    ''' <summary> ソフトウェア名(英) </summary>
    Public Property SoftwareString() As String
        Get
            Return Me._SoftwareString
        End Get
        Set(ByVal value As String)
            Me._SoftwareString = value
        End Set
    End Property
    Private _SoftwareString As String = "MMfS"

    ''' <summary> 配布元サイト URL </summary>
    Public Property URL() As String
        Get
            Return Me._URL
        End Get
        Set(ByVal value As String)
            Me._URL = value
        End Set
    End Property
    Private _URL As String = "http://www.swim-tools.example/"

    ''' <summary> 試用期間日数 </summary>
    Public Property TrialTime() As Integer
        Get
            Return Me._TrialTime
        End Get
        Set(ByVal value As Integer)
            Me._TrialTime = value
        End Set
    End Property
    ''' <summary>
    ''' Length of the trial as a day count, default 30; no start date is kept in this class.
    ''' </summary>
    Private _TrialTime As Integer = 30

    ''' <summary> ウィンドウ分割 フォルダ・ファイル一覧 </summary>
    Public Property SplitterDistance1() As Integer
        Get
            Return Me._SplitterDistance1
        End Get
        Set(ByVal value As Integer)
            Me._SplitterDistance1 = value
        End Set
    End Property
    ''' <summary>
    ''' Default splitter positions in pixels: 200 for the folder/file-list split here and 170 for
    ''' the file-list/grid split below.
    ''' </summary>
    Private _SplitterDistance1 As Integer = 200

    ''' <summary> ウィンドウ分割 ファイル一覧・データグリッドビュー  </summary>
    Public Property SplitterDistance2() As Integer
        Get
            Return Me._SplitterDistance2
        End Get
        Set(ByVal value As Integer)
            Me._SplitterDistance2 = value
        End Set
    End Property
    Private _SplitterDistance2 As Integer = 170

    ''' <summary> デフォルトフォルダパス </summary>
    Public Property DefaultFolder() As String
        Get
            Return Me._DefaultFolder
        End Get
        Set(ByVal value As String)
            Me._DefaultFolder = value
        End Set
    End Property
    ''' <summary>
    ''' Empty by default. dlgSearch builds folder paths as SavePath followed directly by a folder
    ''' name and "\", with no separator in between. A SavePath set elsewhere must end with a
    ''' directory separator for those paths to resolve.
    ''' </summary>
    Private _DefaultFolder As String = ""

    ''' <summary> 保存先パス </summary>
    Public Property SavePath() As String
        Get
            Return Me._SavePath
        End Get
        Set(ByVal value As String)
            Me._SavePath = value
        End Set
    End Property
    Private _SavePath As String = ""

    '印刷用設定

    ''' <summary> 用紙サイズ </summary>
    Public Property PrintKind() As Integer
        Get
            Return Me._PrintKind
        End Get
        Set(ByVal value As Integer)
            Me._PrintKind = value
        End Set
    End Property
    ''' <summary>
    ''' Paper size kept as a plain integer, default 9, so both file formats store only the number.
    ''' </summary>
    Private _PrintKind As Integer = 9

    ''' <summary> 横方向 </summary>
    Public Property PrintLandscape() As Boolean
        Get
            Return Me._PrintLandscape
        End Get
        Set(ByVal value As Boolean)
            Me._PrintLandscape = value
        End Set
    End Property
    ''' <summary>
    ''' Landscape is on by default.
    ''' </summary>
    Private _PrintLandscape As Boolean = True
    ''' <summary> 左余白 </summary>
    Public Property PrintLeftMargin() As Integer
        Get
            Return Me._PrintLeftMargin
        End Get
        Set(ByVal value As Integer)
            Me._PrintLeftMargin = value
        End Set
    End Property
    ''' <summary>
    ''' The four margins all default to 40 and are independent integers; nothing here keeps left and
    ''' right, or top and bottom, in step.
    ''' </summary>
    Private _PrintLeftMargin As Integer = 40

    ''' <summary> 右余白 </summary>
    Public Property PrintRightMargin() As Integer
        Get
            Return Me._PrintRightMargin
        End Get
        Set(ByVal value As Integer)
            Me._PrintRightMargin = value
        End Set
    End Property
    Private _PrintRightMargin As Integer = 40

    ''' <summary> 上余白 </summary>
    Public Property PrintTopMargin() As Integer
        Get
            Return Me._PrintTopMargin
        End Get
        Set(ByVal value As Integer)
            Me._PrintTopMargin = value
        End Set
    End Property
    Private _PrintTopMargin As Integer = 40

    ''' <summary> 下余白 </summary>
    Public Property PrintBottomMargin() As Integer
        Get
            Return Me._PrintBottomMargin
        End Get
        Set(ByVal value As Integer)
            Me._PrintBottomMargin = value
        End Set
    End Property
    Private _PrintBottomMargin As Integer = 40

    '表示用設定
    ''' <summary> タイムＳ表示 </summary>
    Public Property ViewSecond() As Boolean
        Get
            Return Me._ViewSecond
        End Get
        Set(ByVal value As Boolean)
            Me._ViewSecond = value
        End Set
    End Property
    ''' <summary>
    ''' The seconds, set time, pace, member and memo displays default to hidden, while the STK, SKP
    ''' and EGY displays and the toolbar below default to shown.
    ''' </summary>
    Private _ViewSecond As Boolean = False

    ''' <summary> セットタイム表示 </summary>
    Public Property ViewSetTime() As Boolean
        Get
            Return Me._ViewSetTime
        End Get
        Set(ByVal value As Boolean)
            Me._ViewSetTime = value
        End Set
    End Property
    Private _ViewSetTime As Boolean = False

    ''' <summary> ペース表示 </summary>
    Public Property ViewPace() As Boolean
        Get
            Return Me._ViewPace
        End Get
        Set(ByVal value As Boolean)
            Me._ViewPace = value
        End Set
    End Property
    Private _ViewPace As Boolean = False

    ''' <summary> メンバー欄表示 </summary>
    Public Property ViewMember() As Boolean
        Get
            Return Me._ViewMember
        End Get
        Set(ByVal value As Boolean)
            Me._ViewMember = value
        End Set
    End Property
    Private _ViewMember As Boolean = False

    ''' <summary> メモ欄表示 </summary>
    Public Property ViewMemo() As Boolean
        Get
            Return Me._ViewMemo
        End Get
        Set(ByVal value As Boolean)
            Me._ViewMemo = value
        End Set
    End Property
    Private _ViewMemo As Boolean = False

    ''' <summary> STK欄表示 </summary>
    Public Property ViewSTK() As Boolean
        Get
            Return Me._ViewSTK
        End Get
        Set(ByVal value As Boolean)
            Me._ViewSTK = value
        End Set
    End Property
    Private _ViewSTK As Boolean = True

    ''' <summary> SKP欄表示 </summary>
    Public Property ViewSKP() As Boolean
        Get
            Return Me._ViewSKP
        End Get
        Set(ByVal value As Boolean)
            Me._ViewSKP = value
        End Set
    End Property
    Private _ViewSKP As Boolean = True

    ''' <summary> EGY欄表示 </summary>
    Public Property ViewEGY() As Boolean
        Get
            Return Me._ViewEGY
        End Get
        Set(ByVal value As Boolean)
            Me._ViewEGY = value
        End Set
    End Property
    Private _ViewEGY As Boolean = True

    ''' <summary> ツールバー表示 </summary>
    Public Property ViewToolBar() As Boolean
        Get
            Return Me._ViewToolBar
        End Get
        Set(ByVal value As Boolean)
            Me._ViewToolBar = value
        End Set
    End Property
    Private _ViewToolBar As Boolean = True

    ''' <summary> 印刷時されるとき、メニュー部分のみを表示する </summary>
    Public Property PrintOnlyMenu() As Boolean
        Get
            Return Me._PrintOnlyMenu
        End Get
        Set(ByVal value As Boolean)
            Me._PrintOnlyMenu = value
        End Set
    End Property
    ''' <summary>
    ''' Off by default, so printing is not limited to the menu part unless this is turned on.
    ''' </summary>
    Private _PrintOnlyMenu As Boolean = False

    ''' <summary> STKパネルの幅 </summary>
    Public Property pnlSTKWidth() As Integer
        Get
            Return Me._pnlSTKWidth
        End Get
        Set(ByVal value As Integer)
            Me._pnlSTKWidth = value
        End Set
    End Property
    ''' <summary>
    ''' The three panel widths default to 170, the three column widths below to 50, and the contents
    ''' column to 250. Each is stored separately, so changing one never adjusts another.
    ''' </summary>
    Private _pnlSTKWidth As Integer = 170

    ''' <summary> SKPパネルの幅 </summary>
    Public Property pnlSKPWidth() As Integer
        Get
            Return Me._pnlSKPWidth
        End Get
        Set(ByVal value As Integer)
            Me._pnlSKPWidth = value
        End Set
    End Property
    Private _pnlSKPWidth As Integer = 170

    ''' <summary> EGYパネルの幅 </summary>
    Public Property pnlEGYWidth() As Integer
        Get
            Return Me._pnlEGYWidth
        End Get
        Set(ByVal value As Integer)
            Me._pnlEGYWidth = value
        End Set
    End Property
    Private _pnlEGYWidth As Integer = 170

    ''' <summary> STKカラムの幅 </summary>
    Public Property STKColumnWidth() As Integer
        Get
            Return Me._STKColumnWidth
        End Get
        Set(ByVal value As Integer)
            Me._STKColumnWidth = value
        End Set
    End Property
    Private _STKColumnWidth As Integer = 50

    ''' <summary> SKPカラムの幅 </summary>
    Public Property SKPColumnWidth() As Integer
        Get
            Return Me._SKPColumnWidth
        End Get
        Set(ByVal value As Integer)
            Me._SKPColumnWidth = value
        End Set
    End Property
    Private _SKPColumnWidth As Integer = 50

    ''' <summary> EGYカラムの幅 </summary>
    Public Property EGYColumnWidth() As Integer
        Get
            Return Me._EGYColumnWidth
        End Get
        Set(ByVal value As Integer)
            Me._EGYColumnWidth = value
        End Set
    End Property
    Private _EGYColumnWidth As Integer = 50

    ''' <summary> 内容カラムの幅 </summary>
    Public Property ContentsColumnWidth() As Integer
        Get
            Return Me._ContentsColumnWidth
        End Get
        Set(ByVal value As Integer)
            Me._ContentsColumnWidth = value
        End Set
    End Property
    Private _ContentsColumnWidth As Integer = 250

    ''' <summary> セットレストタイム1 </summary>
    Public Property SetRest1() As String
        Get
            Return Me._SetRest1
        End Get
        Set(ByVal value As String)
            Me._SetRest1 = value
        End Set
    End Property
    ''' <summary>
    ''' The rest times are held as two-character strings ("01" and "30" by default), which keeps the
    ''' leading zero. The class does not check that a saved value is numeric or two characters long.
    ''' </summary>
    Private _SetRest1 As String = "01"

    ''' <summary> セットレストタイム2 </summary>
    Public Property SetRest2() As String
        Get
            Return Me._SetRest2
        End Get
        Set(ByVal value As String)
            Me._SetRest2 = value
        End Set
    End Property
    Private _SetRest2 As String = "30"

    ''' <summary> 一括セットレストタイム1 </summary>
    Public Property MultiSetRest1() As String
        Get
            Return Me._MultiSetRest1
        End Get
        Set(ByVal value As String)
            Me._MultiSetRest1 = value
        End Set
    End Property
    ''' <summary>
    ''' The bulk rest times share the single rest times' defaults but are stored separately, so
    ''' changing one pair leaves the other as it was.
    ''' </summary>
    Private _MultiSetRest1 As String = "01"

    ''' <summary> 一括セットレストタイム2 </summary>
    Public Property MultiSetRest2() As String
        Get
            Return Me._MultiSetRest2
        End Get
        Set(ByVal value As String)
            Me._MultiSetRest2 = value
        End Set
    End Property
    Private _MultiSetRest2 As String = "30"

    ''' <summary> 行数 </summary>
    Public Property RowCount() As Integer
        Get
            Return Me._RowCount
        End Get
        Set(ByVal value As Integer)
            Me._RowCount = value
        End Set
    End Property
    ''' <summary>
    ''' Default row count of 20.
    ''' </summary>
    Private _RowCount As Integer = 20

    ''' <summary> 表示レイアウト変更フラグ </summary>
    Public Property DisplayViewFlag() As Boolean
        Get
            Return Me._DisplayViewFlag
        End Get
        Set(ByVal value As Boolean)
            Me._DisplayViewFlag = value
        End Set
    End Property
    Private _DisplayViewFlag As Boolean = False

    ''' <summary> メンバー欄のコメント </summary>
    Public Property MemberText() As String
        Get
            Return Me._MemberText
        End Get
        Set(ByVal value As String)
            Me._MemberText = value
        End Set
    End Property
    ''' <summary>
    ''' The member and memo headings start as the Japanese words shown, and the STK, SKP and EGY
    ''' headings repeat their column names. Each heading is a plain string saved with the other
    ''' settings.
    ''' </summary>
    Private _MemberText As String = "選手"

    ''' <summary> Record欄のコメント </summary>
    Public Property MemoText() As String
        Get
            Return Me._MemoText
        End Get
        Set(ByVal value As String)
            Me._MemoText = value
        End Set
    End Property
    Private _MemoText As String = "メモ"

    ''' <summary> STK欄のコメント </summary>
    Public Property STKText() As String
        Get
            Return Me._STKText
        End Get
        Set(ByVal value As String)
            Me._STKText = value
        End Set
    End Property
    Private _STKText As String = "STK"

    ''' <summary> SKP欄のコメント </summary>
    Public Property SKPText() As String
        Get
            Return Me._SKPText
        End Get
        Set(ByVal value As String)
            Me._SKPText = value
        End Set
    End Property
    Private _SKPText As String = "SKP"

    ''' <summary> EGY欄のコメント </summary>
    Public Property EGYText() As String
        Get
            Return Me._EGYText
        End Get
        Set(ByVal value As String)
            Me._EGYText = value
        End Set
    End Property
    Private _EGYText As String = "EGY"

    ''' <summary> メンバーリスト </summary>
    Public Property MemberList() As String
        Get
            Return Me._MemberList
        End Get
        Set(ByVal value As String)
            Me._MemberList = value
        End Set
    End Property
    ''' <summary>
    ''' Empty until set, and kept as one string; splitting it into individual entries is up to the
    ''' code that reads it.
    ''' </summary>
    Private _MemberList As String = ""

#Region "シングルトン化するコード"

    ''' <summary> この型の唯一のインスタンス </summary>
    <NonSerialized()> _
    Private Shared _instance As Settings

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to rebuild a Settings object during
    ''' LoadFromXmlFile. This empty constructor must stay even though most access goes through the
    ''' shared Instance.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary> 唯一のインスタンスへアクセスするためのプロパティ </summary>
    <Global.System.Xml.Serialization.XmlIgnore()> _
    Public Shared Property Instance() As Settings
        Get
            ' Creates a default instance on first access, so a reader gets Nothing only if a
            ' caller assigned Nothing through the setter.
            If Settings._instance Is Nothing Then
                Settings._instance = New Settings()
            End If
            Return Settings._instance
        End Get
        Set(ByVal value As Settings)
            ' The load methods assign the deserialized object here, replacing the whole shared
            ' instance. References to the previous instance held elsewhere keep the old values.
            Settings._instance = value
        End Set
    End Property

#End Region

#Region "ロードと保存のための処理"

    ''' <summary> XML形式で読み込む </summary>
    Public Shared Sub LoadFromXmlFile()
        Dim settingPath As String = GetSettingPath()

        ' FileMode.Open throws if the file does not exist. Callers must check for it or handle the
        ' exception, and in that case Instance stays unchanged.
        Dim fs As New System.IO.FileStream(settingPath, _
                System.IO.FileMode.Open, System.IO.FileAccess.Read)

        Dim xml As New System.Xml.Serialization.XmlSerializer( _
            GetType(Settings))

        Dim obj As Object = Nothing
        ' The Finally closes the stream even when the file is not valid XML for this type. The
        ' exception then escapes before the assignment below, so a bad file leaves the current
        ' instance in place.
        Try
            obj = xml.Deserialize(fs)
        Finally
            fs.Close()
        End Try

        ' The serializer was created for the Settings type, so the object it returns casts to
        ' Settings.
        Settings.Instance = DirectCast(obj, Settings)
    End Sub

    ''' <summary> XML形式で保存する </summary>
    Public Shared Sub SaveToXmlFile()
        Dim settingPath As String = GetSettingPath()

        ' FileMode.Create truncates an existing file or makes a new one, but the folder from
        ' GetSettingPath must already exist; FileStream does not create directories.
        Dim fs As New System.IO.FileStream(settingPath, _
                System.IO.FileMode.Create, System.IO.FileAccess.Write)

        Dim xml As New System.Xml.Serialization.XmlSerializer( _
            GetType(Settings))

        ' Writes the shared instance, so whatever was changed through Settings.Instance is what
        ' ends up in the file.
        xml.Serialize(fs, Settings.Instance)
        fs.Close()
    End Sub

    ''' <summary> バイナリ形式で読み込む </summary>
    Public Shared Sub LoadFromBinaryFile()
        Dim settingPath As String = GetSettingPath()

        ' Uses the same path as the XML methods, so the file holds one format at a time. It must
        ' be read back by the loader matching the format that wrote it.
        Dim fs As New System.IO.FileStream(settingPath, _
                System.IO.FileMode.Open, System.IO.FileAccess.Read)

        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        ' The binder is attached before deserializing, so type names in the stream are resolved
        ' through SettingsBinder, which refuses any name but Settings.
        bf.Binder = New SettingsBinder()

        Dim obj As Object = Nothing
        Try
            obj = bf.Deserialize(fs)
        Finally
            fs.Close()
        End Try

        ' BinaryFormatter restores fields directly without running the constructor, so the field
        ' initialisers above have no effect here. MajorVersionNo, for example, keeps the number
        ' stored in the file.
        Settings.Instance = DirectCast(obj, Settings)
    End Sub

    ''' <summary> バイナリ形式で保存する </summary>
    Public Shared Sub SaveToBinaryFile()
        Dim settingPath As String = GetSettingPath()

        Dim fs As New System.IO.FileStream(settingPath, _
                System.IO.FileMode.Create, System.IO.FileAccess.Write)

        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = _
            New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        ' Written without a binder; the binder only matters when reading.
        bf.Serialize(fs, Settings.Instance)
        fs.Close()
    End Sub

    ''' <summary> 設定ファイルの読み込みで Settings 型以外の復元を拒否する </summary>
    Private NotInheritable Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Only the type name is compared and assemblyName is ignored, so a stream naming Settings'
        ''' full name maps onto the current Settings type. Any other name throws
        ''' SerializationException, which ends LoadFromBinaryFile before Instance is replaced.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(Settings).FullName Then
                Return GetType(Settings)
            End If
            Throw New System.Runtime.Serialization.SerializationException("許可されていない型です: " & typeName)
        End Function
    End Class

    ''' <summary> プロジェクトのデータフォルダにある設定ファイルのパスを取得する </summary>
    Public Shared Function GetSettingPath() As String
        ' Builds ApplicationData, then company\product, then product.config. With CompanyName C
        ' and ProductName P this gives ...\C\P\P.config, the inner folder string joined with a
        ' literal backslash.
        Return System.IO.Path.Combine(
                System.IO.Path.Combine(
                    System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                    System.Windows.Forms.Application.CompanyName + "\" + System.Windows.Forms.Application.ProductName),
                System.Windows.Forms.Application.ProductName + ".config")
    End Function

    ''' <summary> 設定ファイルを旧フォルダからデータフォルダへ移動する </summary>
    Public Shared Sub FileMove()
        ' Points at a fixed older folder under ApplicationData whose first part does not come from
        ' CompanyName, unlike GetSettingPath.
        Dim folderPath As String = System.IO.Path.Combine(
                    System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                    System.IO.Path.Combine("Example Studio.", System.Windows.Forms.Application.ProductName))


        ' Runs only while the old file exists, so once it has been moved a further call does
        ' nothing.
        If System.IO.File.Exists(System.IO.Path.Combine(
                                 folderPath, System.Windows.Forms.Application.ProductName + ".config")) Then
            ' File.Move will not overwrite an existing destination, so any config already in
            ' strDataPath is deleted first, and then the old file takes its place. File.Delete
            ' does not fail when that file is absent.
            System.IO.File.Delete(System.IO.Path.Combine(strDataPath,
                                                         System.Windows.Forms.Application.ProductName + ".config"))

            System.IO.File.Move(System.IO.Path.Combine(folderPath,
                                                       System.Windows.Forms.Application.ProductName + ".config"),
                                System.IO.Path.Combine(strDataPath,
                                                       System.Windows.Forms.Application.ProductName + ".config"))
        End If
    End Sub
#End Region
End Class
