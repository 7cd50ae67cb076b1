/*
 * Moves locally buffered records of type T to the network DAO and rewrites the local ids that
 * other types refer to into the ids the server assigns. haeSynkrottavat loads and caches the
 * pending records, and nollaaTilanne clears that cache and the done flag. paivitaRiippuvuus and
 * onkoSynkronoitavissa read the cached list, so haeSynkrottavat must run before them.
 * tyhjennaPuskuri does the whole transfer once per reset and advances the main form's progress
 * when it finishes.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

namespace asiakashallinta {
    public class SynkrottavaTietotyyppi<T> : ISynkrottavaTietotyyppi where T : Tietotyyppi, new() {
        private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(SynkrottavaTietotyyppi<T>));

        private List<T> synkrottavat;
        private bool synkroSuoritettu;
        /// <summary>
        /// Fixed cutoff passed to the local DAO. Which records it selects depends on haeUudemmat.
        /// </summary>
        private static DateTime rajaJotaUudemmatHaetaan = new DateTime(3000, 1, 1);
        private GeneerinenDAO<T> nettiDao;
        private GeneerinenLokaaliDAO<T> lokaaliDao;
        private List<Type> tamaRiippuu;
        private List<ISynkrottavaTietotyyppi> tastaRiippuvat;

        public SynkrottavaTietotyyppi(List<Type> uusiTamaRiippuu) {
            this.tamaRiippuu = uusiTamaRiippuu;
            nettiDao = new GeneerinenDAO<T>();
            lokaaliDao = new GeneerinenLokaaliDAO<T>();
        }

        public void nollaaTilanne() {
            this.synkroSuoritettu = false;
            this.synkrottavat = null;
        }

        public void tyhjennaPuskuri() {
            if (synkroSuoritettu) {
                return;
            }
            haeSynkrottavat();
            // An empty buffer counts as synchronised straight away.
            if (synkrottavat.Count == 0) {
                synkroSuoritettu = true;
                MainForm.EdistaProgress();
                return;
            }
            // If any record is not ready, the method returns without setting the done flag, so a
            // later call tries again.
            if (!onkoSynkronoitavissa()) {
                return;
            }

            List<int> lokaalitIdtTallennusJarj = new List<int>();
            foreach (T onjo in synkrottavat) {
                lokaalitIdtTallennusJarj.Add(onjo.annaId());
            }

            // The returned ids must be in the same order as the local ids collected above, because
            // the two lists are matched by index. For example, if local ids 5 and 6 come back as
            // 101 and 102, every dependent reference to 5 becomes 101.
            List<int> uudetIdt = nettiDao.tallennaLista(synkrottavat, false);
            
            List<ISynkrottavaTietotyyppi> tastaRiippuvat = annaTastaRiippuvat();
            foreach (ISynkrottavaTietotyyppi riippuva in tastaRiippuvat) {
                // Loads the dependent's pending records first, because paivitaRiippuvuus iterates
                // over them.
                riippuva.haeSynkrottavat();
                for (int i = 0; i < lokaalitIdtTallennusJarj.Count; i++) {
                    riippuva.paivitaRiippuvuus(typeof(T), lokaalitIdtTallennusJarj[i], uudetIdt[i]);
                }
            }
            // A type that refers to itself has just had its own records rewritten after they were
            // saved, so they are updated again on the network.
            if (tastaRiippuvat.Contains(this)) {
                foreach (T synkronoitu in synkrottavat) {
                    nettiDao.paivita(synkronoitu);
                }
            }
            
            // The local buffer is emptied only after the save and the id rewriting.
            lokaaliDao.tyhjennaPuskuri();

            synkroSuoritettu = true;
            
            MainForm.EdistaProgress();
        }

        public void haeSynkrottavat() {
            if (synkrottavat == null) {
                this.synkrottavat = lokaaliDao.haeUudemmat(rajaJotaUudemmatHaetaan);
            }
        }

        public void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId) {
            foreach (Tietotyyppi synkrottava in synkrottavat) {
                synkrottava.paivitaRiippuvuus(tyyppi, lokaaliId, nettiId);
            }
        }

        public bool annaSynkroSuoritettu() {
            return synkroSuoritettu;
        }

        public List<Type> annaTamaRiippuu() {
            return tamaRiippuu;
        }

        public bool onkoSynkronoitavissa() {
            foreach (Tietotyyppi synkrottava in synkrottavat) {
                if (!synkrottava.onkoSynkronoitavissa()) {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Built once from GeneerinenSynkro.tietotyypit and cached. Types registered after the
        /// first call are not included.
        /// </summary>
        private List<ISynkrottavaTietotyyppi> annaTastaRiippuvat() {
            if (tastaRiippuvat == null) {
                this.tastaRiippuvat = new List<ISynkrottavaTietotyyppi>();
                foreach (ISynkrottavaTietotyyppi tietotyyppi in GeneerinenSynkro.tietotyypit) {
                    if (tietotyyppi.annaTamaRiippuu().Contains(typeof(T))) {
                        tastaRiippuvat.Add(tietotyyppi);
                    }
                }
            }
            return tastaRiippuvat;
        }
    }
}
