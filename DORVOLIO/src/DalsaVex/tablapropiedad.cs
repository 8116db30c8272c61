/*
 * Holds one row keyed by the table name string, following the same pattern as salon: each setter
 * raises OnPropertyChanged only on a real change. Only [JsonProperty] members serialize, and
 * FreeSql does not sync the table structure from this class.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using FreeSql.DataAnnotations;
using System;


namespace DalsaVex {
	[JsonObject(MemberSerialization.OptIn), Table(DisableSyncStructure = true)]
	public class tablapropiedad  : DORVOLIO.Models.Dto.DataTableBase{

		string _tablaNombre;
		/// <summary>
		/// {BZ:数据表名}
		/// </summary>
		[JsonProperty, Column(StringLength = 100, IsPrimary = true, IsNullable = false)]
		public string TablaNombre { 
		    get => _tablaNombre;
		    set {
				// Ordinal, case-sensitive comparison, so names differing only in case count as
				// distinct key values.
				if (string.Equals(_tablaNombre, value, StringComparison.Ordinal)) return;
				_tablaNombre = value;
				OnPropertyChanged("TablaNombre");
		    }
		}

		sbyte _basico = 0;
		/// <summary>
		/// {BZ:填表时是否检查需求项}
		/// </summary>
		[JsonProperty, Column(DbType = "tinyint(1)")]
		public sbyte Basico { 
		    get => _basico;
		    set {
				if (_basico == value) return;
				_basico = value;
				OnPropertyChanged("Basico");
		    }
		}

		sbyte _publico = 0;
		/// <summary>
		/// {BZ:是否公开可以在填表前修改变更}
		/// </summary>
		[JsonProperty, Column(DbType = "tinyint(1)")]
		public sbyte Publico { 
		    get => _publico;
		    set {
				if (_publico == value) return;
				_publico = value;
				OnPropertyChanged("Publico");
		    }
		}

		DateTime? _tiempoActualizar;
		/// <summary>
		/// {BZ:上一次变更时间}
		/// </summary>
		[JsonProperty, Column(DbType = "datetime")]
		public DateTime? TiempoActualizar { 
		    get => _tiempoActualizar;
		    set {
				// Lifted nullable equality treats null against null as no change, while null
				// against a value counts as a change. DateTime equality compares ticks only, so
				// the same instant with a different Kind raises no event.
				if (_tiempoActualizar == value) return;
				_tiempoActualizar = value;
				OnPropertyChanged("TiempoActualizar");
		    }
		}

	}
}
