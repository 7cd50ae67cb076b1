/*
 * Holds a reservation id, an office id and a paid value, each converted from an untyped object;
 * Asiakas.ToString reads entries of this type from ReservationView's visit and reservation lists.
 */
using System;

namespace asiakashallinta {
    public class LaskutettuVaraus {

        private int varaus_id;
        private int toimipiste_id;
        private int maksettu;
       

        /// <summary>
        /// Each argument is converted separately, and a failed conversion sets only that field to
        /// 0. A non-numeric string or a DBNull gives 0, and a null also converts to 0.
        /// </summary>
        public LaskutettuVaraus(object v_id, object tp_id, object m) {
            try {
                varaus_id = Convert.ToInt32(v_id);
            } catch (Exception) {
                varaus_id = 0;
            }
            try {
                toimipiste_id = Convert.ToInt32(tp_id);
            } catch (Exception) {
                toimipiste_id = 0;
            }
            try {
                maksettu = Convert.ToInt32(m);
            } catch (Exception) {
                maksettu = 0;
            }
        }

        public int Varaus_id {
            get { return varaus_id; }
            set { varaus_id = value; }
        }

        public int Toimipiste_id {
            get { return toimipiste_id; }
            set { toimipiste_id = value; }
        }

        public int Maksettu {
            get { return maksettu; }
            set { maksettu = value; }
        }
    }
}
