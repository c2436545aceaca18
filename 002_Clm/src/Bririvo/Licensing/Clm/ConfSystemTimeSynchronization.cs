using System;
using System.Text;
using System.Xml.Serialization;
using System.Xml;

namespace Bririvo.Licensing.Clm
{
    /// <summary>
    ///  Configuration of the system time synchronization
    /// </summary>
    [Serializable]
    [XmlRoot(Namespace = "urn:com.bririvo:clm/libclm")]
    public sealed class ConfSystemTimeSynchronization : ICloneable, IComparable<ConfSystemTimeSynchronization>
    {
        #region Properties

        private UInt32 initialDelay;
        /// <summary>
        /// Gets or set the initial delay before the system time is synchronized the first time. 
        /// </summary>
        [XmlAttribute]
        public UInt32 InitialDelay
        {
            get
            {
                return initialDelay;
            }
            set
            {
                initialDelay = value;
            }
        }

        private UInt32 period;
        /// <summary>
        /// Gets or set the period (in min) with which the system time is synchronized. 
        /// </summary>
        [XmlAttribute]
        public UInt32 Period
        {
            get
            {
                return period;
            }
            set
            {
                period = value;
            }
        }

        private UInt32 maxDifference;
        /// <summary>
        /// Gets or set the maximum time difference (in sec). 
        /// </summary>
        [XmlAttribute]
        public UInt32 MaxDifference
        {
            get
            {
                return maxDifference;
            }
            set
            {
                maxDifference = value;
            }
        }

        private String timeServer;
        /// <summary>
        /// Gets or set the IP or FQDN of the time server. 
        /// </summary>
        [XmlAttribute]
        public string TimeServer
        {
            get
            {
                return timeServer;
            }
            set
            {
                timeServer = value;
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Converts the instance to a <see cref="System.String"/>.
        /// </summary>
        /// <returns>A <see cref="System.String"/> that represents this instance.</returns>
        public sealed override string ToString()
        {
            // The fields are listed in a different order from CompareTo; the text is only for
            // display.
            StringBuilder ret = new StringBuilder();
            ret.Append("InitialDelay=" + InitialDelay);
            ret.Append(", Period=" + Period);
            ret.Append(", TimeServer=" + TimeServer);
            ret.Append(", MaxDifference=" + MaxDifference);
            return ret.ToString();
        }

        /// <summary>
        /// Creates a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>A new object that is a copy of this instance.</returns>
        public object Clone()
        {
            // All four fields are reference-free or strings, so copying their values gives an
            // independent copy.
            ConfSystemTimeSynchronization o = new ConfSystemTimeSynchronization();
            o.InitialDelay = InitialDelay;
            o.Period = Period;
            o.TimeServer = TimeServer;
            o.MaxDifference = MaxDifference;
            return o;
        }

        /// <summary>
        /// Compares two instances.
        /// </summary>
        /// <param name="objA">The first <see cref="ConfSystemTimeSynchronization"/>.</param>
        /// <param name="objB">The second <see cref="ConfSystemTimeSynchronization"/>.</param>
        /// <returns>A value indicating the lexical relationship between objA and objB.
        ///				<list type="Bullet">
        ///						<listheader>
        ///							<term>Value</term>
        ///							<definition>Meaning</definition>
        ///						</listheader>
        ///						<item>
        ///							<term>Less than zero</term>
        ///							<definition>objA comes before objB in the sort order. </definition>
        ///						</item>
        ///						<item>
        ///							<term>Zero</term>
        ///							<definition>objA and objB are equal.</definition>
        ///						</item>
        ///						<item>
        ///							<term>Greater than zero</term>
        ///							<definition>objA comes after objB in the sort order. </definition>
        ///						</item>
        ///	</list>
        /// </returns>
        public static int Compare(ConfSystemTimeSynchronization objA, ConfSystemTimeSynchronization objB)
        {
            int ret;

            // Two nulls are equal; otherwise a null always sorts before any instance.
            if (ReferenceEquals(objA, null) && ReferenceEquals(objB, null))
            {
                ret = 0;
            }
            else
            {
                if (ReferenceEquals(objA, null))
                {
                    return -1;
                }
                if (ReferenceEquals(objB, null))
                {
                    return 1;
                }
                ret = objA.CompareTo(objB);
            }

            return ret;
        }

        /// <summary>
        /// Compares the current instance with another instance of the same type.
        /// </summary>
        /// <param name="other">A <see cref="ConfSystemTimeSynchronization"/> to compare with this instance</param>
        /// <returns>A value indicating the relationship between this instance and other.
        ///				<list type="Bullet">
        ///						<listheader>
        ///							<term>Value</term>
        ///							<definition>Meaning</definition>
        ///						</listheader>
        ///						<item>
        ///							<term>Less than zero</term>
        ///							<definition>This instance comes before other in the sort order. </definition>
        ///						</item>
        ///						<item>
        ///							<term>Zero</term>
        ///							<definition>This instance and other are equal.</definition>
        ///						</item>
        ///						<item>
        ///							<term>Greater than zero</term>
        ///							<definition>This instance comes after other in the sort order. </definition>
        ///						</item>
        ///	</list>
        /// </returns>
        /// <exception cref="ArgumentNullException">Is thrown, if other is a null reference.</exception>
        public int CompareTo(ConfSystemTimeSynchronization other)
        {
            int ret;

            // A null argument throws here, unlike the static Compare, which sorts null first.
            if (ReferenceEquals(other, null))
            {
                throw new ArgumentNullException("other");
            }

            // Each difference is taken in UInt32 and then cast to int, so the sign comes from the
            // wrap-around: 5 - 3 gives 2, while 3 - 5 wraps to 4294967294, which casts to -2.
            ret = (int)(InitialDelay - other.InitialDelay);
            if (ret != 0)
            {
                return ret;
            }
            ret = (int)(Period - other.Period);
            if (ret != 0)
            {
                return ret;
            }
            ret = (int)(MaxDifference - other.MaxDifference);
            if (ret != 0)
            {
                return ret;
            }

            // The time server is compared last and without regard to case, so "NTP.local" and
            // "ntp.local" count as equal when the three numbers match.
            return string.Compare(TimeServer, other.TimeServer, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Determines whether this instance and another specified <see cref="System.Object"/> have the same value.
        /// </summary>
        /// <param name="obj">The <see cref="System.Object"/> to compare to this instance.</param>
        /// <returns>true if <paramref name="obj"/> is an instance of <see cref="ConfSystemTimeSynchronization"/>
        /// and has the same value as this instance; otherwise, false. </returns>
        public sealed override bool Equals(object obj)
        {
            // Only the exact type is accepted, and CompareTo then decides equality field by field.
            if ((obj == null) || (obj.GetType() != typeof(ConfSystemTimeSynchronization)))
            {
                return false;
            }

            return (CompareTo(obj as ConfSystemTimeSynchronization) == 0);
        }

        /// <summary>
        /// Returns a hash code for this instance.
        /// </summary>
        /// <returns>A hash code for this instance, suitable for use in hashing algorithms and data structures
        /// like a hash table.</returns>
        public sealed override int GetHashCode()
        {
            // The fields are combined with XOR, and a null time server adds nothing, so an
            // instance with all fields zero or null hashes to 0.
            int ret = 0;
            ret ^= InitialDelay.GetHashCode();
            ret ^= Period.GetHashCode();
            ret ^= MaxDifference.GetHashCode();
            if (TimeServer != null)
            {
                ret ^= TimeServer.GetHashCode();
            }
            return ret;
        }

        /// <summary>
        /// Indicates whether the two instances have the same value.
        /// </summary>
        /// <param name="o1">A <see cref="ConfSystemTimeSynchronization"/>.</param>
        /// <param name="o2">A <see cref="ConfSystemTimeSynchronization"/>.</param>
        /// <returns>true if o1 has the same value as o2; oherwise, false.</returns>
        public static bool operator ==(ConfSystemTimeSynchronization o1, ConfSystemTimeSynchronization o2)
        {
            // This check comes first, so two nulls or the same instance are equal without calling
            // Equals.
            if (ReferenceEquals(o1, o2))
            {
                return true;
            }
            // Once exactly one side is null, the result is false; Equals is never reached with a
            // null.
            if (ReferenceEquals(o1, null) || ReferenceEquals(o2, null))
            {
                return false;
            }
            return o1.Equals(o2);
        }

        /// <summary>
        /// Indicates whether the two instances have not the same value.
        /// </summary>
        /// <param name="o1">A <see cref="ConfSystemTimeSynchronization"/>.</param>
        /// <param name="o2">A <see cref="ConfSystemTimeSynchronization"/>.</param>
        /// <returns>true if o1 has not the same value as o2; oherwise, false.</returns>
        public static bool operator !=(ConfSystemTimeSynchronization o1, ConfSystemTimeSynchronization o2)
        {
            return !(o1 == o2);
        }

        /// <summary>
        /// The "&lt;" operator shows up if we have the "&lt;" operator overloaded, too,
        ///        useful, if we support sorting.
        /// </summary>
        public static bool operator <(ConfSystemTimeSynchronization o1, ConfSystemTimeSynchronization o2)
        {
            // A null left operand yields false; a null right operand reaches CompareTo and throws
            // ArgumentNullException.
            return ((o1 != null) && (o1.CompareTo(o2) < 0));
        }

        /// <summary>
        /// The "&gt;" operator shows up if we have the "&lt;" operator overloaded, too,
        ///        useful, if we support sorting.
        /// </summary>
        public static bool operator >(ConfSystemTimeSynchronization o1, ConfSystemTimeSynchronization o2)
        {
            // Same null handling as the less-than operator: a null on the left gives false, a null
            // on the right throws.
            return ((o1 != null) && (o1.CompareTo(o2) > 0));
        }

        #endregion
    }
}
