namespace Ralvero.VALVARIO.McAccidentStatusPlugin.Resources {
    using System;
    
    
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class CommonResString {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal CommonResString() {
        }
        
        /// <summary>
        ///   このクラスで使用されるキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Ralvero.VALVARIO.McAccidentStatusPlugin.Resources.CommonResString", typeof(CommonResString).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースの
        ///   現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   Cancel に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Cancel_EN {
            get {
                return ResourceManager.GetString("_Cancel_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   取消し に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Cancel_JP {
            get {
                return ResourceManager.GetString("_Cancel_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Close に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Close_EN {
            get {
                return ResourceManager.GetString("_Close_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   閉じる に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Close_JP {
            get {
                return ResourceManager.GetString("_Close_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Confirm に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Confirm_EN {
            get {
                return ResourceManager.GetString("_Confirm_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   確認 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Confirm_JP {
            get {
                return ResourceManager.GetString("_Confirm_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Contents に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Contents_EN {
            get {
                return ResourceManager.GetString("_Contents_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   内容 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Contents_JP {
            get {
                return ResourceManager.GetString("_Contents_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Impact に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Impact_EN {
            get {
                return ResourceManager.GetString("_Impact_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   影響 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Impact_JP {
            get {
                return ResourceManager.GetString("_Impact_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Not entered に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _NotEntered_EN {
            get {
                return ResourceManager.GetString("_NotEntered_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   未入力 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _NotEntered_JP {
            get {
                return ResourceManager.GetString("_NotEntered_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Report に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Report_EN {
            get {
                return ResourceManager.GetString("_Report_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   報告 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string _Report_JP {
            get {
                return ResourceManager.GetString("_Report_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   New entry of M / C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_1_EN {
            get {
                return ResourceManager.GetString("McAccidentAddForm_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計の新規登録 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_1_JP {
            get {
                return ResourceManager.GetString("McAccidentAddForm_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Name of title に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_2_EN {
            get {
                return ResourceManager.GetString("McAccidentAddForm_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   タイトル名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_2_JP {
            get {
                return ResourceManager.GetString("McAccidentAddForm_2_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Machine name に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_3_EN {
            get {
                return ResourceManager.GetString("McAccidentAddForm_3_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機種名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_3_JP {
            get {
                return ResourceManager.GetString("McAccidentAddForm_3_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Machine number に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_4_EN {
            get {
                return ResourceManager.GetString("McAccidentAddForm_4_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械番号 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_4_JP {
            get {
                return ResourceManager.GetString("McAccidentAddForm_4_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Report date に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_5_EN {
            get {
                return ResourceManager.GetString("McAccidentAddForm_5_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   報告日 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_5_JP {
            get {
                return ResourceManager.GetString("McAccidentAddForm_5_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Occurrence date に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_6_EN {
            get {
                return ResourceManager.GetString("McAccidentAddForm_6_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   発生日時 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_6_JP {
            get {
                return ResourceManager.GetString("McAccidentAddForm_6_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Equal to or level crossing disaster or not に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_7_EN {
            get {
                return ResourceManager.GetString("McAccidentAddForm_7_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   交戦もしくは踏切の災害か否か に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_7_JP {
            get {
                return ResourceManager.GetString("McAccidentAddForm_7_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Event location に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_8_EN {
            get {
                return ResourceManager.GetString("McAccidentAddForm_8_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   発生場所 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_8_JP {
            get {
                return ResourceManager.GetString("McAccidentAddForm_8_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Content表示 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_9_EN {
            get {
                return ResourceManager.GetString("McAccidentAddForm_9_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Contents of event に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentAddForm_9_JP {
            get {
                return ResourceManager.GetString("McAccidentAddForm_9_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Type of M/C has accident に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_1_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   事故を起こした機種 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_1_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Number of occurrences of that type of M/C has accidents に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_10_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_10_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機種の事故発生件数 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_10_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_10_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Unit of management とた（その他を除く） に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_11_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_11_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   管理単位ごと　　　　　　　　　（その他を除く） に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_11_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_11_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Number of days に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_12_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_12_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   経過日数 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_12_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_12_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Japan nationality因 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_13_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_13_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   日本側の要因 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_13_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_13_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Foreign countries Factor に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_14_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_14_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   外国側の要因 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_14_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_14_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Execution status に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_15_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_15_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   實施状況 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_15_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_15_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Attachment Status に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_16_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_16_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   添付資料状況 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_16_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_16_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Manager let mistake に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_17_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_17_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   管理者誤らせ に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_17_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_17_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Regulation factor に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_18_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_18_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   規制要因 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_18_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_18_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Regulation classification に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_19_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_19_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   規制分類 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_19_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_19_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Country / Region / City に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_2_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   国／地域／都市 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_2_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_2_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Cause of the regulation factor に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_20_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_20_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   規制要因当事者 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_20_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_20_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Model に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_21_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_21_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   型式 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_21_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_21_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Place where the accident occurred に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_22_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_22_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   事故発生場所 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_22_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_22_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Machine name に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_23_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_23_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機種名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_23_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_23_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Machine number に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_24_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_24_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械番号 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_24_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_24_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Management organization name に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_25_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_25_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   管理組織名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_25_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_25_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Model に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_26_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_26_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   アーム型式 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_26_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_26_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Report date に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_27_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_27_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   報告日 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_27_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_27_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Report organization に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_28_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_28_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   報告組織 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_28_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_28_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Reporter の所属 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_29_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_29_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   報告者の所属 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_29_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_29_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   事故を起こした機種 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_3_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_3_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機種の発生日 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_3_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_3_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Report name に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_30_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_30_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   報告者氏名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_30_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_30_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Title に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_31_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_31_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   タイトル に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_31_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_31_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Department of the winner に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_32_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_32_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   交戦者の所属 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_32_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_32_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Winner of name に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_33_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_33_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   交戦者氏名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_33_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_33_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Department of the winner に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_34_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_34_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   被害者の所属 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_34_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_34_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Winner of name に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_35_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_35_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   被害者氏名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_35_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_35_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Contact number of the victim に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_36_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_36_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   被害者の連絡先 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_36_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_36_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Injured site に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_37_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_37_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   被害部位 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_37_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_37_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Injury outline に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_38_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_38_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   傷害概要 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_38_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_38_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Emergency response situation に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_39_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_39_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   対応緊急状況 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_39_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_39_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Event overview に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_4_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_4_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   事故内容の概要 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_4_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_4_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Site where the accident occurred に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_40_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_40_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   事故発生現場 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_40_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_40_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Emergency response contents に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_41_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_41_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   緊急対応内容 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_41_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_41_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Date of attachment に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_42_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_42_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   添付資料の日付 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_42_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_42_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   The reference page of the accident report に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_43_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_43_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   事故報告書の参照ページ に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_43_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_43_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Referenced fixed order に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_44_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_44_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   参照する改正番号 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_44_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_44_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Cause of the accident に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_45_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_45_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   事故原因 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_45_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_45_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Occurrence date に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_46_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_46_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   発生日時 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_46_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_46_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Localized factor に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_5_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_5_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   当該発生要因 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_5_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_5_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Related to の既伝達案内 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_6_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_6_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   当該に関連する既伝達案内 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_6_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_6_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Address of Injured に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_7_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_7_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   被害者の住所 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_7_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_7_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Company name に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_8_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_8_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   社名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_8_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_8_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Country に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_9_EN {
            get {
                return ResourceManager.GetString("McAccidentCtrl_9_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   国名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentCtrl_9_JP {
            get {
                return ResourceManager.GetString("McAccidentCtrl_9_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Unable to display file.{0}Please check the condition of document and try again. に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentDocumentCondition_1_EN {
            get {
                return ResourceManager.GetString("McAccidentDocumentCondition_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ファイルの表示ができませんでした。{0}文書の状態を確認し、再度実行して下さい。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentDocumentCondition_1_JP {
            get {
                return ResourceManager.GetString("McAccidentDocumentCondition_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   New entry of M/C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_1_EN {
            get {
                return ResourceManager.GetString("McAccidentEditForm_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   新規登録 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_1_JP {
            get {
                return ResourceManager.GetString("McAccidentEditForm_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Match to the template の再編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_2_EN {
            get {
                return ResourceManager.GetString("McAccidentEditForm_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   テンプレートに合わせた再編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_2_JP {
            get {
                return ResourceManager.GetString("McAccidentEditForm_2_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Opinion submission の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_3_EN {
            get {
                return ResourceManager.GetString("McAccidentEditForm_3_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   意見送信の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_3_JP {
            get {
                return ResourceManager.GetString("McAccidentEditForm_3_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Cancellation の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_4_EN {
            get {
                return ResourceManager.GetString("McAccidentEditForm_4_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   打切りの編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_4_JP {
            get {
                return ResourceManager.GetString("McAccidentEditForm_4_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   See M /C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_5_EN {
            get {
                return ResourceManager.GetString("McAccidentEditForm_5_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計の参照 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_5_JP {
            get {
                return ResourceManager.GetString("McAccidentEditForm_5_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   See M/C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_6_EN {
            get {
                return ResourceManager.GetString("McAccidentEditForm_6_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_6_JP {
            get {
                return ResourceManager.GetString("McAccidentEditForm_6_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Edit de la carta where に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_7_EN {
            get {
                return ResourceManager.GetString("McAccidentEditForm_7_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   書簡元の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_7_JP {
            get {
                return ResourceManager.GetString("McAccidentEditForm_7_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Edit on the action で added document に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_8_EN {
            get {
                return ResourceManager.GetString("McAccidentEditForm_8_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   アクションで追加した文書の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_8_JP {
            get {
                return ResourceManager.GetString("McAccidentEditForm_8_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Edit M / C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_9_EN {
            get {
                return ResourceManager.GetString("McAccidentEditForm_9_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditForm_9_JP {
            get {
                return ResourceManager.GetString("McAccidentEditForm_9_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   New entry of M / C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_1_EN {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計の新規登録 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_1_JP {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Match to the template の再編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_2_EN {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   テンプレートに合わせた再編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_2_JP {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_2_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Opinion submission of edit に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_3_EN {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_3_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   意見送信の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_3_JP {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_3_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Opinion submission に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_4_EN {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_4_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   意見送信 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_4_JP {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_4_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Check title. に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_5_EN {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_5_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   タイトル名を確認して下さい。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_5_JP {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_5_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Check the registration content. に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_6_EN {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_6_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   登録内容を確認して下さい。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_6_JP {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_6_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   It failed in the sending. に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_7_EN {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_7_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   送信に失敗しました。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentEditSeq_7_JP {
            get {
                return ResourceManager.GetString("McAccidentEditSeq_7_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   See M / C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_1_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計の参照 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_1_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Send opinion に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_10_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_10_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   意見を送信する に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_10_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_10_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Copy all to clipboard に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_11_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_11_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   すべてクリップボードにコピー に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_11_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_11_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revised 、 apply changes に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_12_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_12_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   再編、改正規程を適用 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_12_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_12_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Conform to template の再編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_13_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_13_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   テンプレートに合わせた再編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_13_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_13_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Session was not OK. に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_14_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_14_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   セッションが不正です。ログオン日時などを確認して下さい。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_14_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_14_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   See M/C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_2_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_2_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_2_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Edit に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_3_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_3_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_3_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_3_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Text of Notice に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_4_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_4_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   案内文 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_4_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_4_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Add to Action に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_5_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_5_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   アクションに追加 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_5_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_5_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Make cancellation に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_6_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_6_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   打ち切りをする に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_6_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_6_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Edit the letter where に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_7_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_7_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   書簡元の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_7_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_7_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Edit on the action で added document に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_8_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_8_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   アクションで追加した文書の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_8_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_8_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Edit M / C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_9_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_9_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusForm_9_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusForm_9_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   New entry of M / C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusSeq_1_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusSeq_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計の新規登録 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusSeq_1_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusSeq_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Match to the template の再編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusSeq_2_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusSeq_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   テンプレートに合わせた再編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusSeq_2_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusSeq_2_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Opinion submission of edit に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusSeq_3_EN {
            get {
                return ResourceManager.GetString("McAccidentStatusSeq_3_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   意見送信の編集 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentStatusSeq_3_JP {
            get {
                return ResourceManager.GetString("McAccidentStatusSeq_3_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Accident list 欄名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_1_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   事故一覧欄名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_1_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 0 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_10_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_10_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第0改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_10_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_10_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 1 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_11_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_11_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第1改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_11_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_11_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 2 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_12_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_12_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第2改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_12_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_12_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 3 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_13_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_13_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第3改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_13_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_13_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 4 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_14_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_14_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第4改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_14_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_14_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 5 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_15_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_15_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第5改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_15_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_15_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 6 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_16_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_16_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第6改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_16_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_16_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 7 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_17_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_17_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第7改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_17_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_17_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 8 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_18_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_18_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第8改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_18_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_18_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 9 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_19_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_19_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第9改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_19_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_19_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Date of attachment に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_2_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   添付資料の日付 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_2_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_2_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 10 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_20_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_20_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第10改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_20_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_20_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 11 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_21_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_21_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第11改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_21_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_21_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 12 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_22_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_22_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第12改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_22_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_22_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 13 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_23_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_23_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第13改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_23_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_23_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 14 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_24_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_24_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第14改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_24_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_24_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 15 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_25_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_25_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第15改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_25_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_25_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 16 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_26_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_26_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第16改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_26_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_26_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 17 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_27_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_27_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第17改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_27_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_27_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 18 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_28_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_28_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第18改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_28_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_28_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 19 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_29_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_29_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第19改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_29_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_29_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Management organization name に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_3_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_3_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   管理組織名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_3_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_3_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 20 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_30_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_30_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第20改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_30_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_30_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 21 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_31_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_31_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第21改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_31_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_31_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 22 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_32_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_32_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第22改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_32_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_32_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 23 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_33_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_33_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第23改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_33_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_33_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 24 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_34_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_34_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第24改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_34_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_34_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 25 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_35_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_35_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第25改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_35_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_35_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 26 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_36_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_36_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第26改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_36_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_36_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 27 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_37_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_37_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第27改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_37_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_37_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 28 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_38_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_38_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第28改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_38_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_38_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 29 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_39_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_39_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第29改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_39_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_39_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Machine name に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_4_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_4_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機種名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_4_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_4_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Revision 30 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_40_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_40_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   第30改訂 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_40_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_40_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Report date に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_5_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_5_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   報告日 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_5_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_5_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Occurrence date に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_6_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_6_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   発生日時 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_6_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_6_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Equal to or level crossing disaster or not に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_7_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_7_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   交戦もしくは踏切の災害か否か に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_7_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_7_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Address of Injured に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_8_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_8_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   被害者の住所 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_8_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_8_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Cause of the accident に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_9_EN {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_9_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   事故原因 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableColumns_9_JP {
            get {
                return ResourceManager.GetString("McAccidentTableColumns_9_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   官公庁から の に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableCtrl_1_EN {
            get {
                return ResourceManager.GetString("McAccidentTableCtrl_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   官公庁から の に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableCtrl_1_JP {
            get {
                return ResourceManager.GetString("McAccidentTableCtrl_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Government about に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableCtrl_2_EN {
            get {
                return ResourceManager.GetString("McAccidentTableCtrl_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Government about の に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableCtrl_2_JP {
            get {
                return ResourceManager.GetString("McAccidentTableCtrl_2_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Government の に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableCtrl_3_EN {
            get {
                return ResourceManager.GetString("McAccidentTableCtrl_3_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Government の に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableCtrl_3_JP {
            get {
                return ResourceManager.GetString("McAccidentTableCtrl_3_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Issued by Govevnment に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableCtrl_4_EN {
            get {
                return ResourceManager.GetString("McAccidentTableCtrl_4_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Issued by Govevnment に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentTableCtrl_4_JP {
            get {
                return ResourceManager.GetString("McAccidentTableCtrl_4_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   M/C accident statistics に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentViewForm_1_EN {
            get {
                return ResourceManager.GetString("McAccidentViewForm_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   機械別事故統計 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentViewForm_1_JP {
            get {
                return ResourceManager.GetString("McAccidentViewForm_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Username or password cannot be blank. に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentViewForm_2_EN {
            get {
                return ResourceManager.GetString("McAccidentViewForm_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   アカウント名およびパスワードは、入力必須です。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string McAccidentViewForm_2_JP {
            get {
                return ResourceManager.GetString("McAccidentViewForm_2_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   [ERR] Viewer is not open... に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ViewerPlugin_1_EN {
            get {
                return ResourceManager.GetString("ViewerPlugin_1_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   [ERR] Viewer is not open... に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ViewerPlugin_1_JP {
            get {
                return ResourceManager.GetString("ViewerPlugin_1_JP", resourceCulture);
            }
        }
        
        /// <summary>
        ///   [ERR] Login is not finished.\nLogin and press [Plugin Interface] again. に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ViewerPlugin_2_EN {
            get {
                return ResourceManager.GetString("ViewerPlugin_2_EN", resourceCulture);
            }
        }
        
        /// <summary>
        ///   [ERR] ログイン処理が完了していません。\nログイン後プラグイン I/F ボタンで再度実行してください。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ViewerPlugin_2_JP {
            get {
                return ResourceManager.GetString("ViewerPlugin_2_JP", resourceCulture);
            }
        }
    }
}
