namespace ExpressDB.My {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0")]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase {
        private static MySettings defaultInstance = ((MySettings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));
        
        private static bool addedHandler;
        
        private static object addedHandlerLockObject = new object();

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public MySettings() {
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        private static void AutoSaveSettings(object sender, global::System.EventArgs e) {
            if (My.MyProject.Application.SaveMySettingsOnExit) {
                MySettingsProperty.Settings.Save();
            }
        }

        public static MySettings Default {
            get {
                if ((addedHandler == false)) {
                    lock (addedHandlerLockObject) {
                        if ((addedHandler == false)) {
                            My.MyProject.Application.Shutdown += new Microsoft.VisualBasic.ApplicationServices.ShutdownEventHandler(AutoSaveSettings);
                            addedHandler = true;
                        }
                    }
                }
                return defaultInstance;
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("0, 0")]
        public global::System.Drawing.Point NamesFormLocation {
            get {
                object value = this["NamesFormLocation"];
                return ((value == null) ? default(global::System.Drawing.Point) : ((global::System.Drawing.Point)(value)));
            }
            set {
                this["NamesFormLocation"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("0, 0")]
        public global::System.Drawing.Size NamesFormSize {
            get {
                object value = this["NamesFormSize"];
                return ((value == null) ? default(global::System.Drawing.Size) : ((global::System.Drawing.Size)(value)));
            }
            set {
                this["NamesFormSize"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("1100, 700")]
        public global::System.Drawing.Size Size {
            get {
                object value = this["Size"];
                return ((value == null) ? default(global::System.Drawing.Size) : ((global::System.Drawing.Size)(value)));
            }
            set {
                this["Size"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("0, 0")]
        public global::System.Drawing.Point Location {
            get {
                object value = this["Location"];
                return ((value == null) ? default(global::System.Drawing.Point) : ((global::System.Drawing.Point)(value)));
            }
            set {
                this["Location"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("344, 478")]
        public global::System.Drawing.Size TransferFormSize {
            get {
                object value = this["TransferFormSize"];
                return ((value == null) ? default(global::System.Drawing.Size) : ((global::System.Drawing.Size)(value)));
            }
            set {
                this["TransferFormSize"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("0, 0")]
        public global::System.Drawing.Point TransferFormLocation {
            get {
                object value = this["TransferFormLocation"];
                return ((value == null) ? default(global::System.Drawing.Point) : ((global::System.Drawing.Point)(value)));
            }
            set {
                this["TransferFormLocation"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("774, 444")]
        public global::System.Drawing.Size AssignTestToPatientSize {
            get {
                object value = this["AssignTestToPatientSize"];
                return ((value == null) ? default(global::System.Drawing.Size) : ((global::System.Drawing.Size)(value)));
            }
            set {
                this["AssignTestToPatientSize"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("0, 0")]
        public global::System.Drawing.Point AssignTestToPatientLocation {
            get {
                object value = this["AssignTestToPatientLocation"];
                return ((value == null) ? default(global::System.Drawing.Point) : ((global::System.Drawing.Point)(value)));
            }
            set {
                this["AssignTestToPatientLocation"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("False")]
        public bool HiTrackCompatibility {
            get {
                return global::Microsoft.VisualBasic.CompilerServices.Conversions.ToBoolean(this["HiTrackCompatibility"]);
            }
            set {
                this["HiTrackCompatibility"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("Default")]
        public global::DevExpress.XtraBars.Ribbon.ShowPageHeadersMode ShowPageHeadersMode {
            get {
                return ((global::DevExpress.XtraBars.Ribbon.ShowPageHeadersMode)(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(this["ShowPageHeadersMode"])));
            }
            set {
                this["ShowPageHeadersMode"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("0, 0")]
        public global::System.Drawing.Point StoreNamesLocation {
            get {
                object value = this["StoreNamesLocation"];
                return ((value == null) ? default(global::System.Drawing.Point) : ((global::System.Drawing.Point)(value)));
            }
            set {
                this["StoreNamesLocation"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("0, 0")]
        public global::System.Drawing.Point IXTADORPreviewLocation {
            get {
                object value = this["IXTADORPreviewLocation"];
                return ((value == null) ? default(global::System.Drawing.Point) : ((global::System.Drawing.Point)(value)));
            }
            set {
                this["IXTADORPreviewLocation"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("700, 800")]
        public global::System.Drawing.Size IXTADORPreviewSize {
            get {
                object value = this["IXTADORPreviewSize"];
                return ((value == null) ? default(global::System.Drawing.Size) : ((global::System.Drawing.Size)(value)));
            }
            set {
                this["IXTADORPreviewSize"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        public global::System.Drawing.Printing.PrinterSettings ActiveLabelPrinterSettings {
            get {
                return ((global::System.Drawing.Printing.PrinterSettings)(this["ActiveLabelPrinterSettings"]));
            }
            set {
                this["ActiveLabelPrinterSettings"] = value;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string HeaderLogoFile {
            get {
                return global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(this["HeaderLogoFile"]);
            }
            set {
                this["HeaderLogoFile"] = value;
            }
        }
    }
}
