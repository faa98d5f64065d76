namespace WorkflowDesigner
{
    /// <summary>
    /// The verification panel's icons, from images.resx (blank placeholders).
    /// </summary>
    internal class images
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("WorkflowDesigner.images", typeof(images).Assembly);
                return resourceMan;
            }
        }

        internal static System.Drawing.Bitmap verify { get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("verify"); } }

        internal static System.Drawing.Bitmap warning { get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("warning"); } }

        internal static System.Drawing.Bitmap error { get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("error"); } }

        internal static System.Drawing.Bitmap qmark { get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("qmark"); } }

        internal static System.Drawing.Bitmap close { get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("close"); } }
    }
}
