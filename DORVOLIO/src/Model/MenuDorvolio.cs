/*
 * Plain settable menu-entry record: name, title, a 菜单类型 defaulting to Form, order 0, and 菜单执行
 * text.
 */
using DORVOLIO.Enums;

namespace DORVOLIO.Model
{
    public class MenuDorvolio
    {
        public string Name { get; set; }
        public string Title { get; set; }
        public 菜单类型 Type { get; set; } = 菜单类型.Form;
        public int Order { get; set; } = 0;

        public string 菜单执行 { get; set; }

    }
}
