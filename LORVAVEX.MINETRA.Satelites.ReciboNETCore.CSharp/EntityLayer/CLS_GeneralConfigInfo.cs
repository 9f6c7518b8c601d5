/*
 * Holds one general settings record as plain get/set properties with no checks, along with the two
 * enums that type its interface kind and its version.
 */
namespace LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
{
    /// <summary>
    /// Configuración general de ReciboNET
    /// </summary>
    public class CLS_GeneralConfigInfo
    {
        public enum InterfaceType
        {
            Excel_1_0,
            Excel_1_1,
            Excel_1_2,
            Texto_1_0,
            Texto_1_1,
            Texto_1_2,
            Xml_3_2,
            Xml_4_0
        }

        public enum eVersion
        {
            /// <summary>
            /// Numbering starts at 1, so a new instance's Version is 0 until it is set, and 0
            /// matches neither named value. TipoInterfaz, by contrast, defaults to Excel_1_0.
            /// </summary>
            v1_1 = 1,
            v1_2 = 2
        }

        public int Id { get; set; }
        public eVersion Version { get; set; }
        public InterfaceType TipoInterfaz { get; set; }
        public int IdGuardataProject { get; set; }
        public bool IsAutomaticSending2Guardata { get; set; }
        public string PrintOrderPrincipal { get; set; }
        public string PrintOrderSecondary { get; set; }
    }
}
