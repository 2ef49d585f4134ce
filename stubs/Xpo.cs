// Stand-in for DevExpress.Xpo, an ORM: no database; the objects committed by a unit of work are
// kept in memory for the life of the process.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using DevExpress.Xpo.DB;

namespace DevExpress.Xpo.DB
{
    public enum SortingDirection { Ascending, Descending }
}

namespace DevExpress.Xpo
{
    public class Session : Component
    {
        /// <summary>Every committed object, in the order of its commit: the in-memory database.</summary>
        internal static readonly List<object> Committed = new List<object>();

        internal readonly List<object> Created = new List<object>();
    }

    public class UnitOfWork : Session
    {
        /// <summary>Saves the objects created since the last commit.</summary>
        public void CommitTransaction()
        {
            lock (Committed) Committed.AddRange(Created);
            Created.Clear();
        }

        /// <summary>Drops the objects created since the last commit.</summary>
        public void RollbackTransaction()
        {
            Created.Clear();
        }
    }

    [AttributeUsage(AttributeTargets.Property)]
    public class AssociationAttribute : Attribute
    {
        public AssociationAttribute(string name) { Name = name; }

        public string Name { get; private set; }
    }

    public abstract class XPObject
    {
        readonly Dictionary<string, IList> collections = new Dictionary<string, IList>();

        protected XPObject(Session session)
        {
            Session = session;
            session.Created.Add(this);
        }

        [Browsable(false)]
        public Session Session { get; private set; }

        /// <summary>
        /// The collection of an association property: what is added to it gets this object as its
        /// reference of the same association.
        /// </summary>
        protected XPCollection<T> GetCollection<T>(string propertyName) where T : class
        {
            IList collection;
            if (!collections.TryGetValue(propertyName, out collection))
            {
                string association = GetType().GetProperty(propertyName).GetCustomAttribute<AssociationAttribute>().Name;
                PropertyInfo reference = typeof(T).GetProperties().First(p =>
                    p.PropertyType.IsInstanceOfType(this) && p.GetCustomAttribute<AssociationAttribute>()?.Name == association);
                collections[propertyName] = collection = new XPCollection<T>(this, reference);
            }
            return (XPCollection<T>)collection;
        }
    }

    public class SortProperty
    {
        public SortProperty(string propertyName, SortingDirection direction)
        {
            PropertyName = propertyName;
            Direction = direction;
        }

        public string PropertyName { get; private set; }
        public SortingDirection Direction { get; private set; }
    }

    public class SortingCollection : List<SortProperty>
    {
        public SortingCollection(params SortProperty[] sortProperties) : base(sortProperties) { }
    }

    /// <summary>The list's columns are the properties of T, whatever kind of T its first item is.</summary>
    public class XPCollection<T> : BindingList<T>, ITypedList where T : class
    {
        readonly object owner;
        readonly PropertyInfo reference;

        internal XPCollection(object owner, PropertyInfo reference)
        {
            this.owner = owner;
            this.reference = reference;
        }

        protected override void InsertItem(int index, T item)
        {
            if (owner != null) reference.SetValue(item, owner);
            base.InsertItem(index, item);
        }

        /// <summary>Setting it orders the objects held by the given properties.</summary>
        public SortingCollection Sorting
        {
            get { return sorting; }
            set
            {
                sorting = value;
                IEnumerable<T> sorted = Items.ToList();
                foreach (SortProperty sort in value.AsEnumerable().Reverse())
                {
                    PropertyInfo property = typeof(T).GetProperty(sort.PropertyName);
                    sorted = sort.Direction == SortingDirection.Ascending ? sorted.OrderBy(o => property.GetValue(o)) : sorted.OrderByDescending(o => property.GetValue(o));
                }
                List<T> ordered = sorted.ToList();
                for (int i = 0; i < ordered.Count; i++) Items[i] = ordered[i];
                ResetBindings();
            }
        }
        SortingCollection sorting;

        PropertyDescriptorCollection ITypedList.GetItemProperties(PropertyDescriptor[] listAccessors) { return TypeDescriptor.GetProperties(typeof(T)); }

        string ITypedList.GetListName(PropertyDescriptor[] listAccessors) { return typeof(T).Name; }
    }

    /// <summary>The committed objects of ObjectType, read again by Reload.</summary>
    public class XPCollection : Component, IListSource
    {
        IList list;

        public Type ObjectType { get; set; }

        IList List { get { return list ?? (list = (IList)Activator.CreateInstance(typeof(BindingList<>).MakeGenericType(ObjectType))); } }

        public int Count { get { return List.Count; } }

        public object this[int index] { get { return List[index]; } }

        public void Reload()
        {
            List.Clear();
            lock (Session.Committed)
                foreach (object o in Session.Committed)
                    if (ObjectType.IsInstanceOfType(o)) List.Add(o);
        }

        bool IListSource.ContainsListCollection { get { return false; } }

        IList IListSource.GetList() { return List; }
    }
}
