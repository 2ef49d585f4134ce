namespace CommonResources.My.Resources
{
    /// <summary>The strongly typed strings of Resources.resx.</summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("CommonResources.My.Resources.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        internal static string TestDateAndTime { get { return ResourceManager.GetString("TestDateAndTime"); } }

        internal static string NoFrequencyDataIsAvailable { get { return ResourceManager.GetString("NoFrequencyDataIsAvailable"); } }

        internal static string InvalidFrequency { get { return ResourceManager.GetString("InvalidFrequency"); } }

        internal static string PassSNR { get { return ResourceManager.GetString("PassSNR"); } }

        internal static string TEOAETransientDashEvokedOtoacousticEmissionTestReport { get { return ResourceManager.GetString("TEOAETransientDashEvokedOtoacousticEmissionTestReport"); } }

        internal static string DPOAEDistortionDashProductOtoacousticEmissionTestReport { get { return ResourceManager.GetString("DPOAEDistortionDashProductOtoacousticEmissionTestReport"); } }

        internal static string SignaltoNoiseRatio { get { return ResourceManager.GetString("SignaltoNoiseRatio"); } }

        internal static string IncreaseChartSize { get { return ResourceManager.GetString("IncreaseChartSize"); } }

        internal static string Pass { get { return ResourceManager.GetString("Pass"); } }

        internal static string Refer { get { return ResourceManager.GetString("Refer"); } }
    }
}
