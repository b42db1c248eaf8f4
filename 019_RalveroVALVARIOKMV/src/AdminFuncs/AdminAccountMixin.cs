/*
 * Extension methods on AdminConfigType give each of its four listed values a display name, an
 * icon, a summary text and an icon name. Names and summaries come from string resources via
 * ResStr, and icons come from Resources. Each method is a Switch chain, so adding an
 * AdminConfigType value means adding a Case to all four methods.
 */
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMV.AdminFuncs;
using Ralvero.VALVARIO.KMV.Properties;
using System.Collections.Generic;
using System.Drawing;

namespace Ralvero.VALVARIO.KMV.AdminFuncs
{
/// <summary> 運用設定区分に拡張メソッドを付加する </summary>
internal static class AdminAccountMixin
{
    /// <summary> 区分の配列を返す </summary>
    public static List<AdminConfigType> GetAll() { return EnumMixIn.GetAll<AdminConfigType>(); }

    /// <summary> 設定区分の名称を返す </summary>
    public static string ConfigName(this AdminConfigType type, string language = null)
    {
        // Resource indices 1 to 4 hold the names in enum order; an explicit language overrides the
        // current one, and any value without a Case reaches Exception().
        return type.Switch().Case<string>(AdminConfigType.AdminAccount, ()=> ResStr(1, language))
                                    .Case(AdminConfigType.GlobalIpConfig, ()=> ResStr(2, language))
                                    .Case(AdminConfigType.EventHub,       ()=> ResStr(3, language))
                                    .Case(AdminConfigType.ToolsUnited,    ()=> ResStr(4, language))
                                    .Exception();
    }

    /// <summary> 設定区分の画像を取得する </summary>
    public static Bitmap Image(this AdminConfigType type)
    {
        // Each icon here is the Resources property whose name ImageName returns for the same
        // value, so the two methods must be changed together.
        return type.Switch().Case<Bitmap>(AdminConfigType.AdminAccount, ()=> Resources.Administrator)
                                    .Case(AdminConfigType.GlobalIpConfig, ()=> Resources.AccountRestriction)
                                    .Case(AdminConfigType.EventHub,       ()=> Resources.AtcEvent)
                                    .Case(AdminConfigType.ToolsUnited,    ()=> Resources.ToolCatalogSetting)
                                    .Exception();
    }
    
    /// <summary> 設定区分の概要を取得する</summary>
    public static string Summary(this AdminConfigType type)
    {
        // Summaries use resource indices 5 to 8 and pass no language, so they are always in the
        // current language.
        return type.Switch().Case<string>(AdminConfigType.AdminAccount, ()=> ResStr(5))
                                    .Case(AdminConfigType.GlobalIpConfig, ()=> ResStr(6))
                                    .Case(AdminConfigType.EventHub,       ()=> ResStr(7))
                                    .Case(AdminConfigType.ToolsUnited,    ()=> ResStr(8))
                                    .Exception();
    }

    /// <summary> 設定区分の画像ファイル名を取得する</summary>
    public static string ImageName(this AdminConfigType type)
    {
        // These strings equal the Resources property names used in Image, e.g. GlobalIpConfig maps
        // to "AccountRestriction" in both.
        return type.Switch().Case<string>(AdminConfigType.AdminAccount, ()=> "Administrator")
                                     .Case(AdminConfigType.GlobalIpConfig, ()=> "AccountRestriction")
                                     .Case(AdminConfigType.EventHub,       ()=> "AtcEvent")
                                     .Case(AdminConfigType.ToolsUnited,    ()=> "ToolCatalogSetting")
                                     .Exception();
    }
    
    /// <summary>
    /// Looks up string number index in the resource section named after this class.
    /// </summary>
    public static string ResStr(int index, string language = null)
    {
        // Null means the current application language.
        if(language == null) { language = Common.ResString.Language; }
        return Program.ResStr.Get(nameof(AdminAccountMixin), index, language);
    }
}
}
