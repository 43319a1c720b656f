namespace Plugin_DP_BRAVETRA_03.My
{
    [global::Microsoft.VisualBasic.HideModuleNameAttribute()]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal static class MySettingsProperty
    {

        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")]
        internal static global::Plugin_DP_BRAVETRA_03.My.MySettings Settings
        {
            get
            {
                return global::Plugin_DP_BRAVETRA_03.My.MySettings.Default;
            }
        }
    }
}
