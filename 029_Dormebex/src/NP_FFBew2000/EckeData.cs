using System.Drawing.Design;


namespace Dormebex.NP_FFBew2000
{
    /// <summary>
    /// Daten für eine Ecke (d.h. eine Ecke kann z.B. eine Biegerolle oder eine Schlaufe sein)
    /// </summary>
    public class EckeData
    {
        /// <summary>
        /// Art der Ecke
        /// 
        /// Es gibt z.B. Biegerolle, Schlaufe
        /// </summary>
        public EckTyp m_EckTyp_n;
        /// <summary>
        /// Faktor für einen Biegerollendurchmesser
        /// </summary>
        public double m_BiegerolleAlsFaktor_n;
        /// <summary>
        /// m_BiegerolleIstNachNorm_n = 0
        /// es wird kein Wert einer Norm berücksichtigt
        /// 
        /// m_BiegerolleIstNachNorm_n = 1
        /// für Bew_ und BewFree2000 und 2001
        /// Biegerolle wird mit einem Wert einer Norm berücksichtigt (BrDorn)
        /// 
        /// Wird beim ersten Aufruf der Norm festgelegt (im Konstruktor von PG_BewFreieFormEcke_Data wird er auf 0 gesetzt)
        /// 
        /// </summary>
        public int m_BiegerolleIstNachNorm_n;
        /// <summary>
        /// Durchmesser der Schlaufe in mm
        /// </summary>
        public double m_Schlaufendurchmesser_n;


        /// <summary>
        /// Default corner is a bending roll with factor 4, not tied to the norm; a fresh list
        /// always starts with one such record.
        /// </summary>
        public EckeData()
        {
            m_EckTyp_n = EckTyp.Biegerolle;
            m_BiegerolleAlsFaktor_n = 4;
            m_BiegerolleIstNachNorm_n = 0;
            m_Schlaufendurchmesser_n = 150.0;
        }
        /// <summary>
        /// Copies all four values, so the new record can change without touching orig; orig must
        /// not be null.
        /// </summary>
        public EckeData(EckeData orig)
        {
            // Keeps the corner type of orig, so a copied loop stays a loop until the caller resets
            // it.
            m_EckTyp_n = orig.m_EckTyp_n;
            m_BiegerolleAlsFaktor_n = orig.m_BiegerolleAlsFaktor_n;
            m_BiegerolleIstNachNorm_n = orig.m_BiegerolleIstNachNorm_n;
            m_Schlaufendurchmesser_n = orig.m_Schlaufendurchmesser_n;
        }
    }
//end of class EckeData
}
//end of namespace Dormebex.NP_FFBew2000
