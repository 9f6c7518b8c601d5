// Stand-in for the suite's Estuder business classes (LORVAVEX.MINETRA.CoreFoundation.Estuder):
// the menu (estuder_menu), the ribbon (estuder_ribbon) and the client settings (estuder_config).
using System.Collections.Generic;
using System.Data;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects;

namespace LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
{
    public class CLS_MENU
    {
        /// Entries under MenuInfo.ParentId, with MenuInfo.OptionName when it is given.
        public List<CLS_MenuInfo> FindBy(CLS_MenuInfo MenuInfo)
        {
            DataTable table = MenuInfo.OptionName == null
                ? Data.Table("select * from estuder_menu where parentid = @parentid order by id", "@parentid", MenuInfo.ParentId)
                : Data.Table("select * from estuder_menu where parentid = @parentid and optionname = @optionname order by id", "@parentid", MenuInfo.ParentId, "@optionname", MenuInfo.OptionName);
            return table.Rows.Cast<DataRow>().Select(r => new CLS_MenuInfo
            {
                Id = Data.ToInt(r["id"]),
                ParentId = Data.ToInt(r["parentid"]),
                OptionName = r["optionname"] as string,
                Description = r["description"] as string,
                OptionType = r["optiontype"] as string,
                Executable = r["executable"] as string,
                Arguments = r["arguments"] as string,
                Image = r["image"] as byte[],
                UrlDocumentation = r["url"] as string,
                Owner = r["owner"] as string,
                ShortCut = r["shortcut"] as string
            }).ToList();
        }

        /// Returns the id of the item Caption under ParentId, creating it when missing.
        public int CreateMenuItem(int ParentId, string Caption, string Description, string Owner)
        {
            return CreateMenuOption(ParentId, Caption, Description, "ITEM", null, null, null, null, Owner, null);
        }

        /// Returns the id of the option Caption under ParentId, creating it when missing.
        public int CreateMenuOption(int ParentId, string Caption, string Description, string OptionType, string Executable, string Arguments, byte[] Image, string UrlDocumentation, string Owner, string ShortCut)
        {
            List<CLS_MenuInfo> found = FindBy(new CLS_MenuInfo { ParentId = ParentId, OptionName = Caption });
            if (found.Count > 0) return found[0].Id;
            Data.NonQuery("insert into estuder_menu (parentid, optionname, description, optiontype, executable, arguments, image, url, owner, shortcut) values (@parentid, @optionname, @description, @optiontype, @executable, @arguments, @image, @url, @owner, @shortcut)",
                "@parentid", ParentId, "@optionname", Caption, "@description", Description, "@optiontype", OptionType, "@executable", Executable,
                "@arguments", Arguments, "@image", Image, "@url", UrlDocumentation, "@owner", Owner, "@shortcut", ShortCut);
            return FindBy(new CLS_MenuInfo { ParentId = ParentId, OptionName = Caption })[0].Id;
        }
    }

    public class CLS_RibbonConfiguration
    {
        /// All ribbon entries: Id, Description, ParentId, Order, ItemType, MenuOptionId.
        public DataTable GetSimpleTable()
        {
            return Data.Table("select id as \"Id\", descripcion as \"Description\", parentid as \"ParentId\", orden as \"Order\", itemtype as \"ItemType\", menuoptionid as \"MenuOptionId\" from estuder_ribbon order by id");
        }

        /// The menu options (not items): Id, Descripcion (caption), Opcion (caption).
        public DataTable GetOptionMenu()
        {
            return Data.Table("select id as \"Id\", optionname as \"Descripcion\", optionname as \"Opcion\" from estuder_menu where optiontype <> 'ITEM' order by id");
        }

        public int InsertParent(CLS_RibbonConfigurationInfo Info)
        {
            Data.NonQuery("insert into estuder_ribbon (descripcion, parentid, orden, itemtype, menuoptionid) values (@descripcion, @parentid, @orden, @itemtype, @menuoptionid)",
                "@descripcion", Info.Descripcion, "@parentid", Info.ParentId, "@orden", Info.Order, "@itemtype", Info.ItemType, "@menuoptionid", Info.MenuOptionId);
            Info.Id = Data.ToInt(Data.Scalar("select max(id) from estuder_ribbon where parentid = @parentid and descripcion = @descripcion", "@parentid", Info.ParentId, "@descripcion", Info.Descripcion));
            return Info.Id;
        }

        public int InsertChild(CLS_RibbonConfigurationInfo Info)
        {
            return InsertParent(Info);
        }
    }

    public class CLS_ClientConfiguration
    {
        public CLS_ClientConfigurationInfo GetConfig()
        {
            return new CLS_ClientConfigurationInfo { BackgroundImage = Data.Scalar("select backgroundimage from estuder_config") as string };
        }

        /// Makes ImagePath the suite's background image.
        public void InstallBackgroundImage(string ImagePath)
        {
            if (Data.NonQuery("update estuder_config set backgroundimage = @backgroundimage", "@backgroundimage", ImagePath) == 0)
                Data.NonQuery("insert into estuder_config (backgroundimage) values (@backgroundimage)", "@backgroundimage", ImagePath);
        }
    }
}
