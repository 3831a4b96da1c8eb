/*
 * Starts the Windows Forms program through the Visual Basic application framework: Main runs the
 * shared application object, which shows a new Form1 as its main form.
 */
using System;
using Microsoft.VisualBasic.ApplicationServices;

namespace Desktop_Relay.My
{
	internal static class MyProject
	{
		internal static readonly MyApplication Application = new MyApplication();
	}

	internal class MyApplication : WindowsFormsApplicationBase
	{
		[STAThread]
		internal static void Main(string[] args)
		{
			MyProject.Application.Run(args);
		}

		protected override void OnCreateMainForm()
		{
			this.MainForm = new Form1();
		}
	}
}
