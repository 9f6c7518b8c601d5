// Stand-in for Facturak's user permissions (CLS_PermissionBAL, CLS_PERMISOS): the permissions of
// the logged-in user (LORVAVEX.EVRERA.GLOBAL.gUsuario) in table efact_permisos.
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    public class CLS_PERMISOS
    {
        public enum ePermissionType { PERMIT10015 = 10015 }

        internal HashSet<int> Granted = new HashSet<int>();

        public bool this[ePermissionType Permission] { get { return Granted.Contains((int)Permission); } }
    }

    public class CLS_PermissionBAL
    {
        public CLS_PERMISOS GetUserPermissionsOverFacturak()
        {
            var permissions = new CLS_PERMISOS();
            DataTable table = Db.Table("select permiso from efact_permisos where usuario = @usuario", null, "@usuario", LORVAVEX.EVRERA.GLOBAL.MOD_Global.gUsuario.Login ?? "");
            foreach (DataRow row in table.Rows) permissions.Granted.Add(Db.Int(row, "permiso"));
            return permissions;
        }
    }
}
