using DevExpress.ExpressApp;
using DevExpress.Skins;
using DevExpress.UserSkins;
using System;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main()
        {
            // Pins framework defaults to 20.1 behaviour before any XAF object reads them.
            DevExpress.ExpressApp.FrameworkSettings.DefaultSettingsCompatibilityMode
                = FrameworkSettingsCompatibilityMode.v20_1;
            DevExpress.UserSkins.BonusSkins.Register();
            // Custom skins are found through the assembly containing this type.
            System.Reflection.Assembly skinsAssembly = typeof(DevExpress.UserSkins.BatchFlowSkin).Assembly;
            DevExpress.Skins.SkinManager.Default.RegisterAssembly(skinsAssembly);

            // rememberMe.txt and bfonlineserver.txt live in the user's application-data folder;
            // the server named there is where the login window logs in.
            Syveza.SharedSession.Session.Documents.LocalUserAppDataPath = Application.LocalUserAppDataPath;
            Syveza.SharedSession.Session.ApiClient.ApiUrl = Syveza.SharedSession.Session.Configuration.GetConnectionString();
            // An exception a handler leaves shows .NET's dialog, and the program carries on unless the user
            // aborts, which ends the process as .NET does; Mono, which counts no session as interactive, would end the program instead.
            Application.ThreadException += (sender, e) =>
            {
                if (new ThreadExceptionDialog(e.Exception).ShowDialog() == DialogResult.Abort) { Application.Exit(); Environment.Exit(0); }
            };
            Application.EnableVisualStyles();
            Application.Run(new LoginForm());
        }
    }
}
