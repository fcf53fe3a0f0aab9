// Stands in for the Add-in Express add-in framework (AddinExpress.MSO): the add-in modules and their registration.
namespace AddinExpress.MSO
{
    using System;
    using System.ComponentModel;
    using System.Linq;
    using System.Runtime.InteropServices;
    using Microsoft.Win32;

    [Flags]
    public enum ADXOfficeHostApp { ohaExcel = 1, ohaWord = 2 }

    /// <summary>
    /// A COM add-in module. The host sets HostApplication and HostName when it connects the add-in.
    /// ADXRegister records the ProgId under HKCU\Software\Microsoft\Office\&lt;Excel|Word&gt;\Addins.
    /// </summary>
    public class ADXAddinModule : Component
    {
        const string Office = @"Software\Microsoft\Office\";

        public object HostApplication { get; set; }
        public string HostName { get; set; }
        public string AddinName { get; set; }
        public ADXOfficeHostApp SupportedApps { get; set; }

        public virtual IContainer GetContainer() { return null; }

        /// <summary>Takes the ribbon controls out of the container, so the host no longer finds them.</summary>
        public virtual void UninstallControls()
        {
            IContainer c = GetContainer();
            foreach (var r in c.Components.OfType<ADXRibbonControl>().ToList()) c.Remove(r);
        }

        internal static string ProgIdOf(Type t)
        {
            return ((ProgIdAttribute)Attribute.GetCustomAttribute(t, typeof(ProgIdAttribute))).Value;
        }

        public static void ADXRegister(Type t)
        {
            using (var m = (ADXAddinModule)Activator.CreateInstance(t))
                foreach (ADXOfficeHostApp h in Enum.GetValues(typeof(ADXOfficeHostApp)))
                    if ((m.SupportedApps & h) != 0)
                        using (RegistryKey k = Registry.CurrentUser.CreateSubKey(Office + h.ToString().Substring(3) + @"\Addins\" + ProgIdOf(t)))
                        {
                            k.SetValue("FriendlyName", m.AddinName ?? "");
                            k.SetValue("LoadBehavior", 3);
                        }
        }

        public static void ADXUnregister(Type t)
        {
            foreach (ADXOfficeHostApp h in Enum.GetValues(typeof(ADXOfficeHostApp)))
                Registry.CurrentUser.DeleteSubKeyTree(Office + h.ToString().Substring(3) + @"\Addins\" + ProgIdOf(t), false);
        }
    }

    /// <summary>
    /// A module of Excel worksheet functions (an automation add-in). Registration records its ProgId
    /// under HKCU\Software\Microsoft\Office\Excel\AutomationAddins.
    /// </summary>
    public class ADXExcelAddinModule : Component
    {
        const string Key = @"Software\Microsoft\Office\Excel\AutomationAddins\";

        public static void ADXExcelAddinRegister(Type t)
        {
            Registry.CurrentUser.CreateSubKey(Key + ADXAddinModule.ProgIdOf(t)).Close();
        }

        public static void ADXExcelAddinUnregister(Type t)
        {
            Registry.CurrentUser.DeleteSubKeyTree(Key + ADXAddinModule.ProgIdOf(t), false);
        }
    }
}
