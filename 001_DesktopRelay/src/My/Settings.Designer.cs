using System;
using System.CodeDom.Compiler;
using System.Configuration;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.ApplicationServices;

namespace Desktop_Relay.My
{
	[EditorBrowsable(EditorBrowsableState.Advanced)]
	[GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")]
	internal sealed class MySettings : ApplicationSettingsBase
	{

		private static bool addedHandler;

		private static MySettings defaultInstance = (MySettings)SettingsBase.Synchronized(new MySettings());

		private static object addedHandlerLockObject = RuntimeHelpers.GetObjectValue(new object());

		[DebuggerNonUserCode()]
		public MySettings()
		{
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[DebuggerNonUserCode()]
		private static void AutoSaveSettings(object sender, EventArgs e)
		{
			if (MyProject.Application.SaveMySettingsOnExit)
			{
				MySettingsProperty.Settings.Save();
			}
		}

		public static MySettings Default
		{
			get
			{
				if (!MySettings.addedHandler)
				{
					ObjectFlowControl.CheckForSyncLockOnValueType(MySettings.addedHandlerLockObject);
					lock (MySettings.addedHandlerLockObject)
					{
						if (!MySettings.addedHandler)
						{
							MyProject.Application.Shutdown += AutoSaveSettings;
							MySettings.addedHandler = true;
						}
					}
				}
				return MySettings.defaultInstance;
			}
		}

		[DefaultSettingValue("COM3")]
		[DebuggerNonUserCode()]
		[UserScopedSetting()]
		public string CANPortName
		{
			get
			{
				return Conversions.ToString(this["CANPortName"]);
			}
			set
			{
				this["CANPortName"] = value;
			}
		}
	}

	[DebuggerNonUserCode()]
	[StandardModule()]
	[HideModuleName()]
	internal sealed class MySettingsProperty
	{

		[HelpKeyword("My.Settings")]
		internal static MySettings Settings
		{
			get
			{
				return MySettings.Default;
			}
		}
	}
}
