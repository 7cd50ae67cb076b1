namespace asiakashallinta.YLEISET
{
    /// <summary>
    /// The program's shared images (KaikkiKuvat.resx), as a strongly typed resource class.
    /// </summary>
    internal class KaikkiKuvat
    {
        private static System.Resources.ResourceManager resourceMan;
        private static System.Globalization.CultureInfo resourceCulture;

        internal static System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new System.Resources.ResourceManager("asiakashallinta.YLEISET.KaikkiKuvat", typeof(KaikkiKuvat).Assembly);
                return resourceMan;
            }
        }

        internal static System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static System.Drawing.Icon Brivavik_ikoni_16px
        {
            get { return (System.Drawing.Icon)ResourceManager.GetObject("Brivavik_ikoni_16px", resourceCulture); }
        }

        internal static System.Drawing.Bitmap Reskontra
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Reskontra", resourceCulture); }
        }

        internal static System.Drawing.Bitmap Tilastot
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Tilastot", resourceCulture); }
        }

        internal static System.Drawing.Bitmap hae_asiakasta
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("hae_asiakasta", resourceCulture); }
        }

        internal static System.Drawing.Bitmap pf
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("pf", resourceCulture); }
        }

        internal static System.Drawing.Bitmap pi
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("pi", resourceCulture); }
        }

        internal static System.Drawing.Bitmap pj
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("pj", resourceCulture); }
        }

        internal static System.Drawing.Bitmap text_32x32
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("text_32x32", resourceCulture); }
        }

        internal static System.Drawing.Bitmap uusilasku
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("uusilasku", resourceCulture); }
        }

        internal static System.Drawing.Bitmap varastotilanteen_hallinta
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("varastotilanteen_hallinta", resourceCulture); }
        }
    }
}
