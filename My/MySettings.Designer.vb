Option Strict On
Option Explicit On


Namespace My
	
	<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"),  _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Partial Friend NotInheritable Class MySettings
		Inherits Global.System.Configuration.ApplicationSettingsBase
		
		Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
		
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
		
		Public Shared ReadOnly Property [Default]() As MySettings
			Get
				
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
				Return defaultInstance
			End Get
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
		Public Property NamesFormLocation() As Global.System.Drawing.Point
			Get
				Return CType(Me("NamesFormLocation"),Global.System.Drawing.Point)
			End Get
			Set
				Me("NamesFormLocation") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
		Public Property NamesFormSize() As Global.System.Drawing.Size
			Get
				Return CType(Me("NamesFormSize"),Global.System.Drawing.Size)
			End Get
			Set
				Me("NamesFormSize") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("1100, 700")>  _
		Public Property Size() As Global.System.Drawing.Size
			Get
				Return CType(Me("Size"),Global.System.Drawing.Size)
			End Get
			Set
				Me("Size") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
		Public Property Location() As Global.System.Drawing.Point
			Get
				Return CType(Me("Location"),Global.System.Drawing.Point)
			End Get
			Set
				Me("Location") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("344, 478")>  _
		Public Property TransferFormSize() As Global.System.Drawing.Size
			Get
				Return CType(Me("TransferFormSize"),Global.System.Drawing.Size)
			End Get
			Set
				Me("TransferFormSize") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
		Public Property TransferFormLocation() As Global.System.Drawing.Point
			Get
				Return CType(Me("TransferFormLocation"),Global.System.Drawing.Point)
			End Get
			Set
				Me("TransferFormLocation") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("774, 444")>  _
		Public Property AssignTestToPatientSize() As Global.System.Drawing.Size
			Get
				Return CType(Me("AssignTestToPatientSize"),Global.System.Drawing.Size)
			End Get
			Set
				Me("AssignTestToPatientSize") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
		Public Property AssignTestToPatientLocation() As Global.System.Drawing.Point
			Get
				Return CType(Me("AssignTestToPatientLocation"),Global.System.Drawing.Point)
			End Get
			Set
				Me("AssignTestToPatientLocation") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
		Public Property HiTrackCompatibility() As Boolean
			Get
				Return CType(Me("HiTrackCompatibility"),Boolean)
			End Get
			Set
				Me("HiTrackCompatibility") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("Default")>  _
		Public Property ShowPageHeadersMode() As Global.DevExpress.XtraBars.Ribbon.ShowPageHeadersMode
			Get
				Return CType(Me("ShowPageHeadersMode"),Global.DevExpress.XtraBars.Ribbon.ShowPageHeadersMode)
			End Get
			Set
				Me("ShowPageHeadersMode") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
		Public Property StoreNamesLocation() As Global.System.Drawing.Point
			Get
				Return CType(Me("StoreNamesLocation"),Global.System.Drawing.Point)
			End Get
			Set
				Me("StoreNamesLocation") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
		Public Property GSIPreviewLocation() As Global.System.Drawing.Point
			Get
				Return CType(Me("GSIPreviewLocation"),Global.System.Drawing.Point)
			End Get
			Set
				Me("GSIPreviewLocation") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("700, 800")>  _
		Public Property GSIPreviewSize() As Global.System.Drawing.Size
			Get
				Return CType(Me("GSIPreviewSize"),Global.System.Drawing.Size)
			End Get
			Set
				Me("GSIPreviewSize") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public Property ActiveLabelPrinterSettings() As Global.System.Drawing.Printing.PrinterSettings
			Get
				Return CType(Me("ActiveLabelPrinterSettings"),Global.System.Drawing.Printing.PrinterSettings)
			End Get
			Set
				Me("ActiveLabelPrinterSettings") = value
			End Set
		End Property
		
		<Global.System.Configuration.UserScopedSettingAttribute(),  _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.Configuration.DefaultSettingValueAttribute("")>  _
		Public Property HeaderLogoFile() As String
			Get
				Return CType(Me("HeaderLogoFile"),String)
			End Get
			Set
				Me("HeaderLogoFile") = value
			End Set
		End Property
	End Class
End Namespace
