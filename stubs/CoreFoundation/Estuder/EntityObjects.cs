// Stand-in for the suite's Estuder (menus, ribbon, client settings) entities
// (LORVAVEX.MINETRA.CoreFoundation.Estuder).
namespace LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
{
    /// An entry of the suite's menu (table estuder_menu): an item (OptionType "ITEM") groups
    /// options; an option starts Executable with Arguments.
    public class CLS_MenuInfo
    {
        public int Id { get; set; }
        public int ParentId { get; set; }
        public string OptionName { get; set; }
        public string Description { get; set; }
        public string OptionType { get; set; }
        public string Executable { get; set; }
        public string Arguments { get; set; }
        public byte[] Image { get; set; }
        public string UrlDocumentation { get; set; }
        public string Owner { get; set; }
        public string ShortCut { get; set; }
    }

    /// An entry of the suite's ribbon (table estuder_ribbon): ItemType 0 category, 1 group,
    /// 2 button of menu option MenuOptionId.
    public class CLS_RibbonConfigurationInfo
    {
        public int Id { get; set; }
        public string Descripcion { get; set; }
        public int ParentId { get; set; }
        public int Order { get; set; }
        public int ItemType { get; set; }
        public int MenuOptionId { get; set; }
    }

    /// The suite's client settings (table estuder_config).
    public class CLS_ClientConfigurationInfo
    {
        public string BackgroundImage { get; set; }
    }
}
