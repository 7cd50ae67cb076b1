/*
 * Holds an integer paired with a text. Both can be changed through their properties.
 */
namespace asiakashallinta {
    public class ApuLuokka {
        private int luku;
        private string teksti;

        public ApuLuokka(int a, string b) {
            luku = a;
            teksti = b;
        }

        public int Luku {
            get {
                return luku;
            }
            set {
                luku = value;
            }
        }

        public string Teksti {
            get {
                return teksti;
            }
            set {
                teksti = value;
            }
        }

        /// <summary>
        /// Returns only the text, so anything that displays the object shows Teksti, or null if the
        /// text is null.
        /// </summary>
        override
        public string ToString() {
            return Teksti;
        }
    }
 }
