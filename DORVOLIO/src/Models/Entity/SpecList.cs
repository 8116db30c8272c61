/*
 * Links a product to a spec category and carries that category's child options for display. spec
 * loads the Spec row by this SpecID. childList loads the SpecChildList rows whose SpecID equals
 * this row's SpecID rather than its own key, ID. childs caches a comma-joined copy of the child
 * names built the same way as in Spec. Setters skip equal values, then store and notify, and
 * assigning childList drops the cached text and notifies childs before childList.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using FreeSql.DataAnnotations;
using FreeSql.DatabaseModel;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// 商品与规格中间表
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class SpecList : Dto.DataTableBase
    {
        /// <summary>
        /// ID
        /// </summary>		
        private int _ID;
        /// <summary>
        /// ProductID is nullable, so the Required check on it rejects null.
        /// </summary>
        private int? _ProductID;
        /// <summary>
        /// SpecID is a plain int, so Required can never see null here and an unset value of 0
        /// passes validation.
        /// </summary>
        private int _SpecID;
        /// <summary>
        /// SpecName is held separately and is not derived from spec, so assigning spec leaves
        /// SpecName unchanged.
        /// </summary>
        private string _SpecName;
        private Spec _spec;
        private List<SpecChildList> _childList;
        private string _childs;
        /// <summary>
        /// ID
        /// </summary>		
        [JsonPropertyAttribute()]
        [Column(IsIdentity = true)]
        public int ID
        {
            get => _ID;
            set
            {
                if (_ID == value) return;
                _ID = value;
                OnPropertyChanged(nameof(ID));
            }
        }

        /// <summary>
        /// 商品ID
        /// </summary>		
        [Required(ErrorMessage = "{0}不能为空"), JsonPropertyAttribute()]
        [DisplayName("商品ID")]
        public int? ProductID
        {
            get => _ProductID;
            set
            {
                if (Nullable.Equals(_ProductID, value)) return;
                _ProductID = value;
                OnPropertyChanged(nameof(ProductID));
            }
        }

        /// <summary>
        /// 型号ID
        /// </summary>		
        [Required(ErrorMessage = "{0}不能为空"), JsonPropertyAttribute()]
        [DisplayName("型号分类ID")]
        public int SpecID
        {
            get => _SpecID;
            set
            {
                if (_SpecID == value) return;
                _SpecID = value;
                OnPropertyChanged(nameof(SpecID));
            }
        }


        /// <summary>
        /// 型号分类
        /// </summary>		
        [JsonPropertyAttribute()]
        [DisplayName("型号分类")]
        public string SpecName
        {
            get => _SpecName;
            set
            {
                if (string.Equals(_SpecName, value, StringComparison.Ordinal)) return;
                _SpecName = value;
                OnPropertyChanged(nameof(SpecName));
            }
        }

        /// <summary>
        /// This is a many-to-one navigation: this row's SpecID is the foreign key to the Spec it
        /// loads.
        /// </summary>
        [JsonPropertyAttribute()]
        [Navigate(nameof(SpecID))]
        public virtual Spec spec
        {
            get => _spec;
            set
            {
                if (Equals(_spec, value)) return;
                _spec = value;
                OnPropertyChanged(nameof(spec));
            }
        }

        /// <summary>
        /// TempPrimary makes FreeSql join on this row's SpecID in place of its ID, so two SpecList
        /// rows with the same SpecID load the same child rows.
        /// </summary>
        [JsonPropertyAttribute()]
        [Navigate(nameof(SpecChildList.SpecID), TempPrimary = nameof(SpecID))]
        public virtual List<SpecChildList> childList
        {
            get => _childList;
            set
            {
                if (Equals(_childList, value)) return;
                _childList = value;
                // Dropping the cache here lets the next read of childs rebuild from the new list.
                // Notifying childs first lets bindings refresh the text alongside the list.
                _childs = null;
                OnPropertyChanged(nameof(childs));
                OnPropertyChanged(nameof(childList));
            }
        }

        [JsonPropertyAttribute()]
        [Column(IsIgnore = true)]
        [DisplayName("型号")]
        public string childs
        {
            // This is cached on first read, like Spec.childs. A null childList caches an empty
            // string, and later changes to the list's contents are not picked up until childs or
            // childList is set.
            get => _childs ?? (_childs = childListToString(childList));
            set
            {
                // Text assigned here overrides the cache without touching childList, and an equal
                // string, compared ordinally, raises nothing.
                if (string.Equals(_childs, value, StringComparison.Ordinal)) return;
                _childs = value;
                OnPropertyChanged(nameof(childs));
            }
        }

        public static string childListToString(List<SpecChildList> childList)
        {
            if (childList == null) return string.Empty;
            // This follows the same steps as Spec.childListToString: an empty list gives "", a
            // null name joins as empty, and names Red and Blue give "Red,Blue".
            return string.Join(",", childList.Select(a => a.SpecChildName));
        }
    }
}
