/*
 * Gives data classes a base that raises PropertyChanged only when a stored value really changes;
 * every setter overload funnels into the ref-based SetProperty.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace DORVOLIO.Models.Dto
{
    public class DataTableBase : System.ComponentModel.INotifyPropertyChanged
    {
        /// <summary>
        /// Lets callers pass a callback before the property name, which still defaults to the
        /// caller.
        /// </summary>
        protected bool SetProperty<T>(ref T backingStore, T value, System.Action onChanged,
            [CallerMemberName] string propertyName = "", bool force = false)
             => SetProperty(ref backingStore, value, propertyName, onChanged, force);
        protected bool SetProperty<T>(ref T backingStore, T value,
            [CallerMemberName] string propertyName = "",
            System.Action onChanged = null, bool force = false)
        {
            // Equal values return false with no write or event unless force is set.
            if (!force && System.Collections.Generic.EqualityComparer<T>.Default.Equals(backingStore, value)) return false;
            backingStore = value;
            // Runs the callback before notifying, so listeners already see its effects.
            onChanged?.Invoke();
            OnPropertyChanged(propertyName);
            return true;
        }

        /// <summary>The short name the DalsaVex models call SetProperty by.</summary>
        protected bool Set<T>(ref T backingStore, T value, [CallerMemberName] string propertyName = "")
            => SetProperty(ref backingStore, value, propertyName);

        public event PropertyChangedEventHandler PropertyChanged;
        protected void OnPropertyChanged([CallerMemberName] string propertyName = "") =>
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
    }
}
