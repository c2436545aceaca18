using System;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;
using System.Xml.XPath;
using System.Web;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Text;
using System.Net.NetworkInformation;
using System.Management;

using Bririvo.Licensing.Clm;


namespace Bririvo.Licensing.Clm
{
    /// <summary>
    ///  Configuration of the remote service
    /// </summary>
    [Serializable]
    [XmlRoot(Namespace = "urn:com.bririvo:clm/libclm")]
    public sealed class ConfRemote : ICloneable, IComparable<ConfRemote>
    {
        #region Properties

        private String urlServiceScheme;
        /// <summary>
        /// Gets or set the scheme of the service URL. 
        /// </summary>
        [XmlAttribute]
        public string UrlServiceScheme
        {
            get
            {
                return urlServiceScheme;
            }
            set
            {
                urlServiceScheme = value;
            }
        }

        private String urlServiceHostName;
        /// <summary>
        /// Gets or set the host name of the service URL. 
        /// </summary>
        [XmlAttribute]
        public string UrlServiceHostName
        {
            get
            {
                return urlServiceHostName;
            }
            set
            {
                urlServiceHostName = value;
            }
        }

        private Int32 urlServicePort;
        /// <summary>
        /// Gets or set the port of the service URL. 
        /// </summary>
        [XmlAttribute]
        public Int32 UrlServicePort
        {
            get
            {
                return urlServicePort;
            }
            set
            {
                urlServicePort = value;
            }
        }

        private String urlServicePath;
        /// <summary>
        /// Gets or set the path of the service URL. 
        /// </summary>
        [XmlAttribute]
        public string UrlServicePath
        {
            get
            {
                return urlServicePath;
            }
            set
            {
                urlServicePath = value;
            }
        }

        /// <summary>
        /// Gets the complete service URL, or a null reference if one of its parts is missing. 
        /// </summary>
        [XmlIgnore]
        public string UrlService
        {
            get
            {
                // All four parts must be present and the port positive; if any is missing, the URL
                // is null rather than partly built.
                if (String.IsNullOrEmpty(urlServiceScheme) || String.IsNullOrEmpty(urlServiceHostName) || urlServicePort <= 0 || String.IsNullOrEmpty(urlServicePath))
                {
                    return null;
                }

                string hostName = urlServiceHostName.TrimStart('@');
                int index = hostName.IndexOf(':');
                // The test is index greater than zero, so a ':' in the first position is kept in
                // the host name.
                if (index > 0)
                {
                    hostName = hostName.Substring(0, index);
                }

                // The scheme is used as given and must carry its own "://" separator; slashes are
                // trimmed from both ends of the path, so "/clmrd/services/" and "clmrd/services"
                // give the same URL.
                return urlServiceScheme + hostName + ":" + urlServicePort + "/" + urlServicePath.Trim('/');
            }
        }

        /// <summary>
        /// Gets the default scheme of the service URL. 
        /// </summary>
        public static string DefaultUrlServiceScheme
        {
            get
            {
                return "soap.tcp://";
            }
        }

        /// <summary>
        /// Gets the default port of the service URL. 
        /// </summary>
        public static int DefaultUrlServicePort
        {
            get
            {
                return 19702;
            }
        }

        /// <summary>
        /// Gets the default port of the service URL (64 bit). 
        /// </summary>
        public static int DefaultUrlServicePort64
        {
            get
            {
                return 19704;
            }
        }

        /// <summary>
        /// Gets the default port of the service URL of the server trusted storage. 
        /// </summary>
        public static int DefaultUrlServicePortServerTrustedStorage
        {
            get
            {
                return 19703;
            }
        }

        /// <summary>
        /// Gets the default port of the service URL of the server trusted storage (64 bit). 
        /// </summary>
        public static int DefaultUrlServicePortServerTrustedStorage64
        {
            get
            {
                return 19705;
            }
        }

        /// <summary>
        /// Gets the default path of the service URL. 
        /// </summary>
        public static string DefaultUrlServicePath
        {
            get
            {
                return "clmrd/services";
            }
        }

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="ConfRemote"/> class.
        /// </summary>
        public ConfRemote()
        {
            // These values match DefaultUrlServiceScheme, DefaultUrlServicePort and
            // DefaultUrlServicePath. The host name stays null, so UrlService returns null until a
            // host is set.
            urlServiceScheme = "soap.tcp://";
            urlServicePort = 19702;
            urlServicePath = "clmrd/services";
        }

        #endregion

        #region Methods

        /// <summary>
        /// Converts the instance to a <see cref="System.String"/>.
        /// </summary>
        /// <returns>A <see cref="System.String"/> that represents this instance.</returns>
        public sealed override string ToString()
        {
            StringBuilder ret = new StringBuilder();
            ret.Append("UrlServiceScheme=" + UrlServiceScheme);
            ret.Append(", UrlServiceHostName=" + UrlServiceHostName);
            ret.Append(", UrlServicePort=" + UrlServicePort);
            ret.Append(", UrlServicePath=" + UrlServicePath);
            return ret.ToString();
        }

        /// <summary>
        /// Creates a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>A new object that is a copy of this instance.</returns>
        public object Clone()
        {
            // The constructor's defaults are overwritten by all four properties, so a null or zero
            // in the source is copied as it is.
            ConfRemote o = new ConfRemote();
            o.UrlServiceScheme = UrlServiceScheme;
            o.UrlServiceHostName = UrlServiceHostName;
            o.UrlServicePort = UrlServicePort;
            o.UrlServicePath = UrlServicePath;
            return o;
        }

        /// <summary>
        /// Compares two instances.
        /// </summary>
        /// <param name="objA">The first <see cref="ConfRemote"/>.</param>
        /// <param name="objB">The second <see cref="ConfRemote"/>.</param>
        /// <returns>Less than zero, if objA comes before objB in the sort order; zero, if objA and objB are equal;
        /// greater than zero, if objA comes after objB in the sort order.</returns>
        public static int Compare(ConfRemote objA, ConfRemote objB)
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
        /// <param name="other">A <see cref="ConfRemote"/> to compare with this instance</param>
        /// <returns>Less than zero, if this instance comes before other in the sort order; zero, if both are equal;
        /// greater than zero, if this instance comes after other in the sort order.</returns>
        /// <exception cref="ArgumentNullException">Is thrown, if other is a null reference.</exception>
        public int CompareTo(ConfRemote other)
        {
            int ret;

            // A null argument throws here, unlike the static Compare.
            if (ReferenceEquals(other, null))
            {
                throw new ArgumentNullException("other");
            }

            // Scheme, host and path are compared ordinally, so the comparison is case-sensitive:
            // "Srv" and "srv" differ.
            ret = string.Compare(UrlServiceScheme, other.UrlServiceScheme, StringComparison.Ordinal);
            if (ret != 0)
            {
                return ret;
            }
            ret = string.Compare(UrlServiceHostName, other.UrlServiceHostName, StringComparison.Ordinal);
            if (ret != 0)
            {
                return ret;
            }
            // Plain int subtraction gives the port order; for example, 19702 - 19704 gives -2.
            ret = UrlServicePort - other.UrlServicePort;
            if (ret != 0)
            {
                return ret;
            }

            return string.Compare(UrlServicePath, other.UrlServicePath, StringComparison.Ordinal);
        }

        /// <summary>
        /// Determines whether this instance and another specified <see cref="System.Object"/> have the same value.
        /// </summary>
        /// <param name="obj">The <see cref="System.Object"/> to compare to this instance.</param>
        /// <returns>true if <paramref name="obj"/> is an instance of <see cref="ConfRemote"/>
        /// and has the same value as this instance; otherwise, false. </returns>
        public sealed override bool Equals(object obj)
        {
            // Only the exact type is accepted, and CompareTo then decides equality field by field.
            if ((obj == null) || (obj.GetType() != typeof(ConfRemote)))
            {
                return false;
            }

            return (CompareTo(obj as ConfRemote) == 0);
        }

        /// <summary>
        /// Returns a hash code for this instance.
        /// </summary>
        /// <returns>A hash code for this instance, suitable for use in hashing algorithms and data structures
        /// like a hash table.</returns>
        public sealed override int GetHashCode()
        {
            // The parts are combined with XOR, and a null string adds nothing; the port enters by
            // its own value.
            int ret = 0;
            if (UrlServiceScheme != null)
            {
                ret ^= UrlServiceScheme.GetHashCode();
            }
            if (UrlServiceHostName != null)
            {
                ret ^= UrlServiceHostName.GetHashCode();
            }
            ret ^= UrlServicePort;
            if (UrlServicePath != null)
            {
                ret ^= UrlServicePath.GetHashCode();
            }
            return ret;
        }

        /// <summary>
        /// Indicates whether the two instances have the same value.
        /// </summary>
        /// <param name="o1">A <see cref="ConfRemote"/>.</param>
        /// <param name="o2">A <see cref="ConfRemote"/>.</param>
        /// <returns>true if o1 has the same value as o2; oherwise, false.</returns>
        public static bool operator ==(ConfRemote o1, ConfRemote o2)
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
        /// <param name="o1">A <see cref="ConfRemote"/>.</param>
        /// <param name="o2">A <see cref="ConfRemote"/>.</param>
        /// <returns>true if o1 has not the same value as o2; oherwise, false.</returns>
        public static bool operator !=(ConfRemote o1, ConfRemote o2)
        {
            return !(o1 == o2);
        }

        /// <summary>
        /// Indicates whether o1 comes before o2 in the sort order.
        /// </summary>
        public static bool operator <(ConfRemote o1, ConfRemote o2)
        {
            // A null left operand yields false; a null right operand reaches CompareTo and throws
            // ArgumentNullException.
            return ((o1 != null) && (o1.CompareTo(o2) < 0));
        }

        /// <summary>
        /// Indicates whether o1 comes after o2 in the sort order.
        /// </summary>
        public static bool operator >(ConfRemote o1, ConfRemote o2)
        {
            // Same null handling as the less-than operator: a null on the left gives false, a null
            // on the right throws.
            return ((o1 != null) && (o1.CompareTo(o2) > 0));
        }

        #endregion
    }
}
