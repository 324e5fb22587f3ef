using System;
using System.Configuration;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Web.Services.Configuration;

namespace System.Runtime.CompilerServices
{
    class ModuleInitializerAttribute : Attribute
    {
    }
}

namespace Tests
{
    // Under Mono, the first SOAP proxy made in an AppDomain other than the process's first puts
    // ASP.NET's configuration system in place, which finds none of the settings that part 001's forms
    // read from Tests.dll.config (part 001's App.config). Before any test runs, this lets it happen and
    // puts the client's configuration system back, as it stays in the program's own process.
    static class Settings
    {
        [ModuleInitializer]
        internal static void KeepClientSettings()
        {
            FieldInfo configSystem = typeof(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic | BindingFlags.Static);
            object client = configSystem.GetValue(null);
            GC.KeepAlive(WebServicesSection.Current);
            configSystem.SetValue(null, client);
        }
    }
}
