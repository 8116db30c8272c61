/*
 * Represents a spec category with its child option rows, mapped by FreeSql and serialized by
 * Newtonsoft.Json. childList is loaded through SpecChildList.SpecID, and childs is a comma-joined
 * text of the child names built lazily from childList and cached. Assigning childList clears that
 * cache and notifies childs before childList.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// 规格表
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class Spec : Dto.DataTableBase
    {
        /// <summary>
        /// ID
        /// </summary>		
        private int _SpecID;
        private string _Name;
        private List<SpecChildList> _childList;
        private string _childs;
        /// <summary>
        /// ID
        /// </summary>		
        [JsonPropertyAttribute()]
        [Column(IsIdentity = true)]
        [DisplayName("ID")]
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
        [Required(ErrorMessage = "{0}不能为空"), JsonPropertyAttribute()]
        [DisplayName("型号分类")]
        public string Name
        {
            get => _Name;
            set
            {
                if (string.Equals(_Name, value, StringComparison.Ordinal)) return;
                _Name = value;
                OnPropertyChanged(nameof(Name));
            }
        }


        /// <summary>
        /// This is a one-to-many navigation that loads the SpecChildList rows whose SpecID equals
        /// this Spec's SpecID.
        /// </summary>
        [JsonPropertyAttribute()]
        [Navigate(nameof(SpecID))]
        public virtual List<SpecChildList> childList
        {
            get => _childList;
            set
            {
                if (Equals(_childList, value)) return;
                _childList = value;
                // The cached text for childs is cleared, so a binding that re-reads childs after
                // this notification rebuilds it from the new list.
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
            // The text is built on first read and then cached. For example, child names Red and
            // Blue give "Red,Blue". A null list caches an empty string, and in-place edits to the
            // list are not seen until childList or childs is assigned.
            get => _childs ?? (_childs = childListToString(childList));
            set
            {
                // The setter compares against the cached field rather than the getter. Text
                // assigned here replaces the cache and is not checked against childList.
                if (string.Equals(_childs, value, StringComparison.Ordinal)) return;
                _childs = value;
                OnPropertyChanged(nameof(childs));
            }
        }

        public static string childListToString(List<SpecChildList> childList)
        {
            if (childList == null) return string.Empty;
            // string.Join treats a null name as empty, so names Red and null give "Red,". Commas
            // inside names are not escaped.
            return string.Join(",", childList.Select(a => a.SpecChildName));
        }
    }
}
