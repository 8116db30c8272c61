/*
 * Holds one database row keyed by SalonID as a change-notifying model. Each setter stores the
 * value in its private field and calls the base class's OnPropertyChanged with the property name,
 * but only when the new value differs from the stored one. Opt-in mode lets Newtonsoft serialize
 * only the [JsonProperty] properties. The FreeSql attributes fix the key, column types, lengths
 * and nullability, and DisableSyncStructure keeps FreeSql from altering the table to match the
 * class.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using FreeSql.DataAnnotations;
using System;


namespace DalsaVex {
	[JsonObject(MemberSerialization.OptIn), Table(DisableSyncStructure = true)]
	public class salon : DORVOLIO.Models.Dto.DataTableBase {

		/// <summary>
		/// Starts at 0, so assigning 0 to a new instance hits the early return and raises no change
		/// event; the same holds for every field's default value.
		/// </summary>
		int _salonId = 0;
		/// <summary>
		/// {BZ:编号} {CNDESC:销客编号}
		/// </summary>
		[JsonProperty, Column(IsPrimary = true)]
		public int SalonID { 
		    get => _salonId;
		    set {
				if (_salonId == value) return;
				_salonId = value;
				// The name is passed as a literal rather than through nameof, so renaming the
				// property without editing this string leaves the reported name stale.
				OnPropertyChanged("SalonID");
		    }
		}

		sbyte _bloqueado = 0;
		/// <summary>
		/// {BZ:是否锁定}
		/// </summary>
		[JsonProperty, Column(DbType = "tinyint(1)")]
		public sbyte Bloqueado { 
		    get => _bloqueado;
		    set {
				if (_bloqueado == value) return;
				_bloqueado = value;
				OnPropertyChanged("Bloqueado");
		    }
		}

		float _descuento = 0f;
		/// <summary>
		/// {BZ:折扣百分比}
		/// </summary>
		[JsonProperty, Column(DbType = "float(5,2)")]
		public float Descuento { 
		    get => _descuento;
		    set {
				// Float equality is exact, and NaN never equals itself, so assigning NaN raises
				// the event every time even when the field already holds NaN.
				if (_descuento == value) return;
				_descuento = value;
				OnPropertyChanged("Descuento");
		    }
		}

		sbyte _documentoImprimirArticuloId = 0;
		/// <summary>
		/// {BZ:在单据的后台植入的是哪一个物品}
		/// </summary>
		[JsonProperty, Column(DbType = "tinyint(1)")]
		public sbyte DocumentoImprimirArticuloID { 
		    get => _documentoImprimirArticuloId;
		    set {
				if (_documentoImprimirArticuloId == value) return;
				_documentoImprimirArticuloId = value;
				OnPropertyChanged("DocumentoImprimirArticuloID");
		    }
		}

		byte[] _layout;
		/// <summary>
		/// {BZ:指定界面布置文件}
		/// </summary>
		[JsonProperty, Column(DbType = "longblob")]
		public byte[] Layout { 
		    get => _layout;
		    set {
				// For byte arrays object.Equals compares references. Assigning a new array with
				// identical bytes still raises the event, while editing the current array in place
				// raises none.
				if (object.Equals(_layout, value)) return;
				_layout = value;
				OnPropertyChanged("Layout");
		    }
		}

		int _mesaNoFinal = 0;
		/// <summary>
		/// {BZ:关联销售区下最后一个桌台编号}
		/// </summary>
		[JsonProperty]
		public int MesaNoFinal { 
		    get => _mesaNoFinal;
		    set {
				if (_mesaNoFinal == value) return;
				_mesaNoFinal = value;
				OnPropertyChanged("MesaNoFinal");
		    }
		}

		int _mesaNoInicio = 0;
		/// <summary>
		/// {BZ:关联销售区下起始桌台编号}
		/// </summary>
		[JsonProperty]
		public int MesaNoInicio { 
		    get => _mesaNoInicio;
		    set {
				if (_mesaNoInicio == value) return;
				_mesaNoInicio = value;
				OnPropertyChanged("MesaNoInicio");
		    }
		}

		string _nombreCn;
		/// <summary>
		/// {BZ:中文名称}
		/// </summary>
		[JsonProperty, Column(StringLength = 40, IsNullable = false)]
		public string NombreCN { 
		    get => _nombreCn;
		    set {
				// Ordinal comparison is case-sensitive, so "A" replacing "a" counts as a change;
				// null replacing null does not.
				if (string.Equals(_nombreCn, value, StringComparison.Ordinal)) return;
				_nombreCn = value;
				OnPropertyChanged("NombreCN");
		    }
		}

		string _nombreEs;
		/// <summary>
		/// {BZ:西班牙名称}
		/// </summary>
		[JsonProperty, Column(StringLength = 40, IsNullable = false)]
		public string NombreES { 
		    get => _nombreEs;
		    set {
				if (string.Equals(_nombreEs, value, StringComparison.Ordinal)) return;
				_nombreEs = value;
				OnPropertyChanged("NombreES");
		    }
		}

		string _observacion;
		/// <summary>
		/// {BZ:备注}
		/// </summary>
		[JsonProperty, Column(IsNullable = false)]
		public string Observacion { 
		    get => _observacion;
		    set {
				if (string.Equals(_observacion, value, StringComparison.Ordinal)) return;
				_observacion = value;
				OnPropertyChanged("Observacion");
		    }
		}

		uint _ordenNo = 0;
		/// <summary>
		/// {BZ:显示次序}
		/// </summary>
		[JsonProperty]
		public uint OrdenNo { 
		    get => _ordenNo;
		    set {
				if (_ordenNo == value) return;
				_ordenNo = value;
				OnPropertyChanged("OrdenNo");
		    }
		}

		/// <summary>
		/// Unlike the other numeric fields this one starts at -1, so a new instance reports -1
		/// until it is assigned.
		/// </summary>
		sbyte _precioIncluidoIva = -1;
		/// <summary>
		/// {BZ:指示打印的物品价格是否包含增值税}
		/// </summary>
		[JsonProperty, Column(DbType = "tinyint(1)")]
		public sbyte PrecioIncluidoIVA { 
		    get => _precioIncluidoIva;
		    set {
				if (_precioIncluidoIva == value) return;
				_precioIncluidoIva = value;
				OnPropertyChanged("PrecioIncluidoIVA");
		    }
		}

		ushort _precioUsado = 0;
		/// <summary>
		/// {BZ:指示打印的物品使用的是哪一个单价表}
		/// </summary>
		[JsonProperty]
		public ushort PrecioUsado { 
		    // As a ushort it holds 0 through 65535.
		    get => _precioUsado;
		    set {
				if (_precioUsado == value) return;
				_precioUsado = value;
				OnPropertyChanged("PrecioUsado");
		    }
		}

		float _suplemento = 0f;
		/// <summary>
		/// {BZ:附加费用0.xx 代表30% 为加价30%，-0.xx代表30% 为折让30%}
		/// </summary>
		[JsonProperty, Column(DbType = "float(5,2)")]
		public float Suplemento { 
		    get => _suplemento;
		    set {
				if (_suplemento == value) return;
				_suplemento = value;
				OnPropertyChanged("Suplemento");
		    }
		}

	}
}
