/*
 * Extends CategoriesBase with three nullable print-ticket flags and a nullable print group for the
 * Categories table. The flag getters read null as false, so callers get only true or false from
 * them, never null.
 */
using Newtonsoft.Json;
using System;
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    [FreeSql.DataAnnotations.Table(Name = "Categories", DisableSyncStructure = true)]
    public class CategoriesRes : CategoriesBase
    {
        [DisplayName("厨单"), JsonProperty]
        public bool? PrintCookTicket
        {
            get { return _PrintCookTicket ?? false; }
            set
            {
                // The comparison is lifted, so null != false is true. Setting false on a null
                // field therefore stores false and raises a notification, even though the getter
                // returned false both before and after.
                if (_PrintCookTicket != value)
                {
                    _PrintCookTicket = value;
                    OnPropertyChanged(nameof(PrintCookTicket));
                }
            }
        }

        /// <summary>
        /// The field starts as false, so a new instance holds null only after null is explicitly
        /// assigned.
        /// </summary>
        private bool? _PrintCookTicket = false;

        [DisplayName("厨单II"), JsonProperty]
        public bool? PrintCookTicket2
        {
            get { return _PrintCookTicket2 ?? false; }
            set
            {
                if (_PrintCookTicket2 != value)
                {
                    _PrintCookTicket2 = value;
                    OnPropertyChanged(nameof(PrintCookTicket2));
                }
            }
        }

        private bool? _PrintCookTicket2 = false;

        [DisplayName("厨单III"), JsonProperty]
        public bool? PrintCookTicketII
        {
            get { return _PrintCookTicketII ?? false; }
            set
            {
                if (_PrintCookTicketII != value)
                {
                    _PrintCookTicketII = value;
                    OnPropertyChanged(nameof(PrintCookTicketII));
                }
            }
        }

        private bool? _PrintCookTicketII = false;

        /// <summary>
        /// Unlike the flags, PrintGroup has no default value, and its getter passes null straight
        /// through.
        /// </summary>
        int? _PrintGroup;

        [DisplayName("打印分组"), JsonProperty]
        public int? PrintGroup
        {
            get { return _PrintGroup; }
            set
            {
                if (!Nullable.Equals(_PrintGroup, value))
                {
                    _PrintGroup = value;
                    OnPropertyChanged(nameof(PrintGroup));
                }
            }
        }
    }
}
