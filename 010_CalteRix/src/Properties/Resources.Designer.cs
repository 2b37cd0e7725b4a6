namespace CalteRix.Properties
{
    /// <summary>
    /// Typed access to the images in Properties/Resources.resx.
    /// </summary>
    internal class Resources
    {
        private static System.Resources.ResourceManager resourceMan;

        internal static System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new System.Resources.ResourceManager("CalteRix.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        internal static System.Drawing.Bitmap Reidar_2
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Reidar_2"); }
        }
    }
}
