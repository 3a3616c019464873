Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CTLex.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  は、既に書き込みが実行されています。再度書き込みを開始することはできません のようにローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property AlreadyStarted() As String
            Get
                Return ResourceManager.GetString("AlreadyStarted", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  ASCデバイスのクリア中の警告メッセージのようにローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property AscClearData() As String
            Get
                Return ResourceManager.GetString("AscClearData", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Confirmation() As String
            Get
                Return ResourceManager.GetString("Confirmation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  エクセルを開けませんでした。 のようにローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property CouldNotOpend() As String
            Get
                Return ResourceManager.GetString("CouldNotOpend", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  はフリー版ですので、書き込みは約１５分で終了します\r\n次の書き込みを開始する前に、再起動が必要です。\r\nまた、コンピュータの時間を開始時間に巻き戻してください\r\n書き込みを開始時間以降に開始すると、終了時間が書き込みを開始した時間から１５分後になります のようにローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Free15minutes() As String
            Get
                Return ResourceManager.GetString("Free15minutes", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  書き込みを完了しました のようにローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property InputCompleted() As String
            Get
                Return ResourceManager.GetString("InputCompleted", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  プラグインが存在しません のようにローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property NoPlugIn() As String
            Get
                Return ResourceManager.GetString("NoPlugIn", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  プラグインが見つかりませんでした。 のようにローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property NotCompatiblePlugin() As String
            Get
                Return ResourceManager.GetString("NotCompatiblePlugin", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  シートが読み込まれていません。 のようにローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property PlugNotRead() As String
            Get
                Return ResourceManager.GetString("PlugNotRead", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
