/*
 * Holds one option row under a spec category, linked to its parent through SpecID and serialized
 * only through its marked properties. Each setter skips equal values and otherwise stores the
 * value and raises a notification. Spec.childList and SpecList.childList load these rows by
 * matching SpecID and build their childs text from SpecChildName.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Entity
{
    [JsonObject(MemberSerialization.OptIn)]
    public class SpecChildList : Dto.DataTableBase
    {
        /// <summary>
        /// ID
        /// </summary>		
        private int _SpecChildListID;
        /// <summary>
        /// 规格ID
        /// </summary>
        private int? _SpecID;
        /// <summary>
        /// SpecChildName
        /// </summary>
        private string _SpecChildName;

        /// <summary>
        /// ID
        /// </summary>		
        [JsonPropertyAttribute()]
        [Column(IsIdentity = true)]
        [DisplayName("ID")]
        public int SpecChildListID
        {
            // This is an identity column that the database fills on insert; an object not yet
            // saved holds 0.
            get => _SpecChildListID;
            set
            {
                if (_SpecChildListID == value) return;
                _SpecChildListID = value;
                OnPropertyChanged(nameof(SpecChildListID));
            }
        }

        /// <summary>
        /// 规格ID
        /// </summary>		
        [Required(ErrorMessage = "{0}不能为空"), JsonPropertyAttribute()]
        [DisplayName("分类ID")]
        public int? SpecID
        {
            // Because the property is nullable, Required rejects null but accepts 0.
            // Nullable.Equals makes a change from null to 0 raise a notification.
            get => _SpecID;
            set
            {
                if (Nullable.Equals(_SpecID, value)) return;
                _SpecID = value;
                OnPropertyChanged(nameof(SpecID));
            }
        }

        /// <summary>
        /// SpecChildName
        /// </summary>		
        [Required(ErrorMessage = "{0}不能为空"), JsonPropertyAttribute()]
        [DisplayName("名称")]
        public string SpecChildName
        {
            get => _SpecChildName;
            set
            {
                // Renaming a row here raises this row's notification only; a parent's cached
                // childs text keeps the old name until its childList or childs is assigned again.
                if (string.Equals(_SpecChildName, value, StringComparison.Ordinal)) return;
                _SpecChildName = value;
                OnPropertyChanged(nameof(SpecChildName));
            }
        }
    }
}
