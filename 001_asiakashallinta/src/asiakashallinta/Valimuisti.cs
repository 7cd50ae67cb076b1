using System.Collections.Generic;

namespace asiakashallinta
{
    /// <summary>
    /// Records that change seldom, read once from the database.
    /// </summary>
    public static class Valimuisti
    {
        private static List<Palvelutyyppi> palvelutyypit;

        public static IEnumerable<Palvelutyyppi> Palvelutyypit
        {
            get
            {
                if (palvelutyypit == null)
                    palvelutyypit = ServiceFactory.GetPalvelutyyppiDAO().annaKaikki();
                return palvelutyypit;
            }
        }
    }
}
