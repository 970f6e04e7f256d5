/*
 * Reads, checks and edits an XML configuration file named by a ConfigFileInfo, using LINQ to XML
 * and XPath. Most public methods follow one path: reject an empty or null file name, call
 * VerifyConfig, which loads the file and compares the Client and Version attributes of its Config
 * element with the values in ConfigFileInfo, then load the file a second time to query or change
 * it. Writing methods save the whole tree back to the same path, so each call starts from what is
 * on disk. Values flagged as encrypted go through Security for decryption on read or encryption on
 * write. The extension methods near the end work on element sequences the query methods have
 * already returned.
 */
using System;
using System.Xml.Linq;
using System.IO;
using TWO.Authentication;
using TWO.Data;
using System.Collections.Generic;
using System.Linq;
using System.Xml; 
using System.Net.Mail;
using System.Xml.XPath;
using System.Security;

namespace TWO.Xml
{
    /// <summary>
    /// Static so that its extension methods can be called directly on element sequences, as in
    /// xml.GetElementValue("Mail", "Host", false).
    /// </summary>
    public static class ConfigHelper
    {
      

        /// <summary>
        /// Passes the connection string unchanged to Connectivity.GetDSNFromConnectionString and
        /// returns that result; the config file is not touched.
        /// </summary>
        public static string GetDSN(string connStr)
        {
            return Connectivity.GetDSNFromConnectionString(connStr);
        }

        /// <summary>
        /// Returns true or throws; it has no path that returns false. Every file-based method below
        /// calls it before its own Load, so the file is parsed twice per call.
        /// </summary>
        public static bool VerifyConfig(ConfigFileInfo configInfo)
        {
            System.Diagnostics.Debug.WriteLine("VerifyConfig(ConfigFileInfo configInfo)");
            try
            {
                // A null configInfo fails on this property access with NullReferenceException,
                // which the catch below logs and rethrows like any other error.
                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFilename");
                }

                // Both values are kept so they can be compared with the attributes read from the
                // file.
                var client = configInfo.Client;
                var version = configInfo.Version;

                if (!System.IO.File.Exists(configInfo.ConfigFile))
                {
                    throw new ApplicationException("Config file: " + configInfo.ConfigFile + " does not exist.");
                }

                // Malformed XML throws from Load and ends up in the catch below.
                XDocument doc = XDocument.Load(configInfo.ConfigFile);

                // Yields one item per Config element at any depth. A Config element missing either
                // attribute makes .Value throw NullReferenceException once the query is
                // enumerated.
                var HeaderData = from c in doc.Descendants("Config")
                                select new
                                {
                                    client = c.Attribute("Client").Value,
                                    version = c.Attribute("Version").Value,
                                };


                // Each SingleOrDefault call runs the query again, and the non-short-circuit | runs
                // both. With no Config element, SingleOrDefault gives null and reading .client
                // throws NullReferenceException; with two or more it throws
                // InvalidOperationException. The comparison is ordinal and case-sensitive: a file
                // with Client="A1" fails against "a1".
                if (HeaderData.SingleOrDefault().client != client | HeaderData.SingleOrDefault().version != version)
                {
                    throw new ApplicationException("The Config file is not the correct structure.");
                }
                else
                {
                    return true;
                }


            }
            catch (Exception ex)
            {
                // Debug.WriteLine is compiled only when DEBUG is defined, so release builds just
                // rethrow.
                System.Diagnostics.Debug.WriteLine(ex.Message );
                throw ex;
            }

        }

        /// <summary>
        /// Returns the text of the one parm element found below any parent element. For example,
        /// parent "Mail" and parm "Host" over &lt;Mail&gt;&lt;Host&gt;h1&lt;/Host&gt;&lt;/Mail&gt;
        /// give "h1". Descendants matches at any depth, so a parm nested inside a grandchild also
        /// counts. If two matches exist anywhere, SingleOrDefault throws InvalidOperationException,
        /// which the general handler rethrows.
        /// </summary>
        public  static string GetConfigInfo(ConfigFileInfo configInfo, string parent, string parm, bool encrypted)
        {
          
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {

                    try
                    {
                        // Loaded again after VerifyConfig, which keeps its own document to itself.
                        XDocument doc = XDocument.Load(configInfo.ConfigFile);

                        var ConfigData = from c in doc.Descendants(parent).Descendants(parm)
                                            select new
                                            {
                                                ele = c.Value
                                        };

                        // XElement.Value gives an empty string rather than null for an empty
                        // element, so a found element always passes this test. With no match,
                        // SingleOrDefault returns null and reading .ele throws
                        // NullReferenceException, which the handler below replaces with a message
                        // naming parm and parent.
                        if (ConfigData.SingleOrDefault().ele != null)
                        {

                            if (!encrypted)
                            {
                                return ConfigData.SingleOrDefault().ele;
                            }
                            else
                            {
                                // The stored text goes to Security.ReturnDecryptedPassword, and
                                // ConvertToUnsecureString turns that result into the plain string
                                // returned to the caller.
                                return Security.ReturnDecryptedPassword(ConfigData.SingleOrDefault().ele).ConvertToUnsecureString();
                            }

                        }
                        }
                        catch (NullReferenceException ) {
                            // Any NullReferenceException raised in the try block, including one
                            // raised inside decryption, is reported with this element-not-found
                            // message.
                            throw new NullReferenceException(parm + " Element not found in Config.Xml." + "  Expected to find in parent:<" + parent + ">");

                        }
                        catch (Exception ex)
                        {
                            throw ex;
                        }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

                return string.Empty;
            }
            catch (Exception ex)
            {
                
                throw ex;
            }


        }


        /// <summary>
        /// Same steps as the overload above, but the search is narrowed to parm under parent under
        /// an element whose name is the company string. For example, company "C01", parent "Db" and
        /// parm "Pwd" read &lt;C01&gt;&lt;Db&gt;&lt;Pwd&gt;…&lt;/Pwd&gt;&lt;/Db&gt;&lt;/C01&gt;,
        /// and a Pwd under another company element is not counted toward the single match.
        /// </summary>
        public static string GetConfigInfo(ConfigFileInfo configInfo, string company, string parent, string parm, bool encrypted)
        {
            //  returns company data.
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {

                    try
                    {
                        XDocument doc = XDocument.Load(configInfo.ConfigFile);


                        var ConfigData = from c in doc.Descendants(company).Descendants(parent).Descendants(parm)
                                         select new
                                         {
                                             ele = c.Value
                                         };

                        if (ConfigData.SingleOrDefault().ele != null)
                        {

                            if (!encrypted)
                            {
                                return ConfigData.SingleOrDefault().ele;
                            }
                            else
                            {
                                return Security.ReturnDecryptedPassword(ConfigData.SingleOrDefault().ele).ConvertToUnsecureString();
                            }

                        }
                    }
                    catch (NullReferenceException)
                    {
                        // The message names parm and parent but not company, so a missing company
                        // element reports the same text as a missing parm.
                        throw new NullReferenceException(parm + " Element not found in Config.Xml." + "  Expected to find in parent:<" + parent + ">");

                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

                return string.Empty;
            }
            catch (Exception ex)
            {

                throw ex;
            }


        }


        /// <summary>
        /// Does not use configInfo or any file. It reads an attribute from the direct children
        /// named parent of the given elements: for [&lt;Config&gt;&lt;Mail
        /// Host="h1"/&gt;&lt;/Config&gt;], parent "Mail" and attribute "Host" give "h1". A missing
        /// attribute throws NullReferenceException, and more than one match throws
        /// InvalidOperationException.
        /// </summary>
        public static string GetConfigInfo(ConfigFileInfo configInfo, IEnumerable<XElement> ele, string parent, string attribute)
        {
            
            return ele.Elements(parent).Attributes(attribute).SingleOrDefault().Value;

        }

        /// <summary>
        /// Returns every parm element below any parent element. The query is deferred, so it runs
        /// only when the caller enumerates it, after this method's handlers have been left. No
        /// match gives an empty sequence, not null or an exception.
        /// </summary>
        public static IEnumerable<XElement> GetConfigInfo(ConfigFileInfo configInfo, string parent, string parm)
        {

            //  returns a collection of data elements.
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {
                        XDocument doc = XDocument.Load(configInfo.ConfigFile);

                        var cfg = from c in doc.Descendants(parent).Descendants(parm)
                                  select c;

                        // A LINQ query expression always produces an object, so this test passes
                        // whenever the query was built.
                        if (cfg != null)
                        {
                            return cfg;
                        }

                        }
                        catch (NullReferenceException)
                        {
                            throw new NullReferenceException(parm + " Element not found in Config.Xml." + "  Expected to find in parent:<" + parent + ">");

                        }
                        catch (Exception ex)
                        {
                            throw ex;
                        }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }
                return null;
            }
            catch (Exception ex)
            {
                throw ex;
            }


        }

        /// <summary>
        /// The encrypt argument is not read here, so value is always stored as given.
        /// </summary>
        [Obsolete("Please use the new Method which accounts for encryption")]
        public static void WriteConfigInfo(ConfigFileInfo configInfo, string parent, string parm, string value, bool encrypt)
        {
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {
                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);

                        // Every parent element in the file is updated, not just the first.
                        var distro = from c in cfgDoc.Descendants(parent)
                                             select c;

                        foreach (var item in distro)
                        {
                            // SetElementValue adds a parm child if there is none, replaces its
                            // text if there is one, and removes it if value is null. With no
                            // parent elements nothing changes, but the file is still saved.
                            item.SetElementValue(parm, value);
                        }

                        // The whole file is rewritten from the tree loaded above, so any changes
                        // made to the file since that Load are overwritten.
                        cfgDoc.Save(configInfo.ConfigFile);

                        }
                        catch (NullReferenceException)
                        {
                            throw new NullReferenceException(parm + " Element not found in Config.Xml");

                        }
                        catch (Exception ex)
                        {
                            throw ex;
                        }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }


        }// End WriteConfigInfo

        /// <summary>
        /// Like WriteConfigInfo, except that when encrypt is true the value is first made into a
        /// secure string and encrypted by Security.ReturnEncryptedPassword before it is stored.
        /// </summary>
        public static void WriteConfigInfoNew(ConfigFileInfo configInfo, string parent, string parm, string value, bool encrypt)
        {
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {
                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);

                        var distro = from c in cfgDoc.Descendants(parent)
                                     select c;

                        foreach (var item in distro)
                        {
                            if (encrypt)
                            {
                                // The encryption runs inside the loop, once for each matching
                                // parent element.
                                item.SetElementValue(parm, Security.ReturnEncryptedPassword(value.ConvertToSecureString()));
                            }
                            else
                            {
                                item.SetElementValue(parm, value);
                            }
                        }

                        cfgDoc.Save(configInfo.ConfigFile);

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(parm + " Element not found in Config.Xml");

                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }


        }// End WriteConfigInfoNew

        /// <summary>
        /// Returns true only when exactly one child element is found below parent elements. None
        /// gives false; two or more make SingleOrDefault throw InvalidOperationException, which
        /// reaches the caller instead of returning true.
        /// </summary>
        public static bool ExistsConfigInfoNode(ConfigFileInfo configInfo, string parent, string child)
        {

            try
            {
                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {

                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);

                        var cfg = from c in cfgDoc.Descendants(parent).Descendants(child)
                                  select c;

                        // SingleOrDefault runs the query here, inside the try, so its exceptions
                        // pass through these handlers.
                        var item = cfg.SingleOrDefault();
                        if (item == null)
                        {
                            return false;
                        }


                        return true;

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(parent + " Element not found in Config.Xml");

                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }


            }
            catch (Exception)
            {

                throw;
            }


        }//End ExistsConfigInfoNode

        /// <summary>
        /// Appends an empty element named child to the one parent element. It does not check for an
        /// existing child, so calling it twice adds two siblings, after which ExistsConfigInfoNode
        /// for that pair throws instead of returning true; callers can check with
        /// ExistsConfigInfoNode first.
        /// </summary>
        public static void CreateConfigInfoNode(ConfigFileInfo configInfo, string parent, string child)
        {
            try
            {
                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {

                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);

                        // No parent element leaves group null, and the Add below throws
                        // NullReferenceException, reported with the parent name. More than one
                        // parent element throws InvalidOperationException.
                        XElement group = (from p in cfgDoc.Descendants(parent)
                                          select p).SingleOrDefault();

                        group.Add(new XElement(child));


                        cfgDoc.Save(configInfo.ConfigFile);

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(parent + " Element not found in Config.Xml");

                    }
                    catch (Exception)
                    {

                        throw;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

            }
            catch (Exception)
            {

                throw;
            }


        }//End CreateConfigInfoNode

        /// <summary>
        /// Replaces content: every parm element below any parent element is removed, then xml is
        /// appended to the single parent element. The order matters; if xml is itself named parm,
        /// adding it first would let the removal delete it again.
        /// </summary>
        public static void WriteConfigInfoNode(ConfigFileInfo configInfo, string parent, string parm, XElement xml)
        {
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {
                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);

                        var rest = from c in cfgDoc.Descendants(parent).Descendants(parm)
                                   select c;

                        // A query expression is never null, so removal always runs; with no
                        // matches it removes nothing.
                        if (rest != null)
                        {

                            // The Remove extension copies the matches into a list before detaching
                            // them, so changing the tree while the query is open causes no
                            // problem.
                            rest.Remove();

                        }

                        // If parent does not exist, this is null and the Add throws before Save
                        // runs, so the in-memory removal above never reaches the file.
                        XElement newPayConfigAcct = (from p in cfgDoc.Descendants(parent)
                                                     select p).SingleOrDefault();

                        // In LINQ to XML, adding an element that already has a parent adds a copy,
                        // so an xml taken from another tree is left where it was.
                        newPayConfigAcct.Add(xml);

                        cfgDoc.Save(configInfo.ConfigFile);

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(parent + " Element not found in Config.Xml");

                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

            }
            catch (Exception ex)
            {

                throw ex;
            }


        }// End WriteConfigInfoNode

        /// <summary>
        /// The in-memory form of ExistsConfigInfoNode(parent, child): Descendants searches below
        /// each element of the sequence. It returns true for exactly one match, false for none, and
        /// throws InvalidOperationException for more than one.
        /// </summary>
        public static bool ExistsElement(this IEnumerable<XElement> xml, string parent, string child)
        {
            var cfg = xml.Descendants(parent).Descendants(child);

            var item = cfg.SingleOrDefault();
            if (item == null)
            {
                return false;
            }

            return true;

        }

        /// <summary>
        /// The XPath is evaluated with the root element as context node, so "Mail/Host" means a
        /// Host child of a Mail child of the root. XPathSelectElement returns the first match or
        /// null, so several matches still give true. A syntax error in the expression throws and is
        /// rethrown.
        /// </summary>
        public static bool ExistsConfigInfoNode(ConfigFileInfo configInfo, string xPression)
        {

            try
            {
                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {

                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);

                        var ele = cfgDoc.Root.XPathSelectElement(xPression);
                        if (ele == null)
                        {
                            return false;
                        }
                        return true;

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(xPression + " Element not found in Config.Xml");

                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }


            }
            catch (Exception)
            {

                throw;
            }


        }

        /// <summary>
        /// Returns every element the XPath selects from the root element, or an empty sequence when
        /// there are none. The sequence is wrapped in a query expression and handed back without
        /// being enumerated here.
        /// </summary>
        public static IEnumerable<XElement> GetConfigInfo(ConfigFileInfo configInfo, string xPression)
        {

            //  returns a collection of data elements.
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {
                        XDocument doc = XDocument.Load(configInfo.ConfigFile);

                        var cfg = from c in doc.Root.XPathSelectElements(xPression)
                                  select c;
                        return cfg;

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(xPression + " Element not found in Config.Xml. ");

                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

            }
            catch (Exception ex)
            {
                throw ex;
            }


        }

        /// <summary>
        /// Removes every element the XPath selects, and saves the file even when nothing matched.
        /// </summary>
        public static void DeleteConfigInfoNode(ConfigFileInfo configInfo, string xPression)
        {
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {
                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);

                        var rest = from c in cfgDoc.Root.XPathSelectElements(xPression)
                                   select c;

                        if (rest != null)
                        {
                            rest.Remove();
                        }

                        cfgDoc.Save(configInfo.ConfigFile);



                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(xPression + " Element not found in Config.Xml");

                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

            }
            catch (Exception ex)
            {

                throw ex;
            }


        }

        /// <summary>
        /// Appends ele to the first element the XPath selects; unlike the parent/parm overload,
        /// existing children are not removed first. With no match, the Add throws
        /// NullReferenceException and the file is not saved.
        /// </summary>
        public static void WriteConfigInfoNode(ConfigFileInfo configInfo, string xPression, XElement ele)
        {
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {
                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);
                        XElement newPayConfigAcct = cfgDoc.Root.XPathSelectElement(xPression);

                        newPayConfigAcct.Add(ele);

                        cfgDoc.Save(configInfo.ConfigFile);

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(xPression + " Element not found in Config.Xml");

                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

            }
            catch (Exception ex)
            {

                throw ex;
            }


        }
        /// <summary>
        /// Same steps as WriteConfigInfoNode(configInfo, xPression, ele): appends xml under the
        /// first XPath match, saves, and throws NullReferenceException when nothing matches.
        /// </summary>
        public static void CreateConfigInfoNode(ConfigFileInfo configInfo, string xPression, XElement xml)
        {
            try
            {
                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {

                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);

                        var ele = cfgDoc.Root.XPathSelectElement(xPression);

                        ele.Add(xml);

                        cfgDoc.Save(configInfo.ConfigFile);

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(xPression + " Element not found in Config.Xml");

                    }
                    catch (Exception)
                    {

                        throw;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

            }
            catch (Exception)
            {

                throw;
            }


        }

        // This One deletes based on a value.
        public static void DeleteConfigInfoNodeEntry(ConfigFileInfo configInfo, string xPression, string value)
        {
            // Removes only the first element that the XPath selects and whose text equals value,
            // leaving the other matches in place.
            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {
                    try
                    {
                        XDocument cfgDoc = XDocument.Load(configInfo.ConfigFile);



                        XElement ele = cfgDoc.Root.XPathSelectElements(xPression).FirstOrDefault(p => p.Value == (value ?? string.Empty));

                        if (ele != null)
                        {
                            ele.Remove();
                            // Save runs only when something was removed, so a missing entry leaves
                            // the file untouched, unlike DeleteConfigInfoNode.
                            cfgDoc.Save(configInfo.ConfigFile);
                        }

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(xPression + " Element not found in Config.Xml");

                    }
                    catch (Exception)
                    {
                        throw;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

            }
            catch (Exception)
            {

                throw;
            }


        }

        /// <summary>
        /// Reads the text of the first element the XPath selects. Unlike the parent/parm
        /// GetConfigInfo, a missing element does not throw; the method falls through and returns
        /// null.
        /// </summary>
        public static string GetElementValue(ConfigFileInfo configInfo, string xPression, bool encrypted)
        {

            try
            {

                if (configInfo.ConfigFile == string.Empty || configInfo.ConfigFile == null)
                {
                    throw new ArgumentException("configFile");
                }

                if (VerifyConfig(configInfo))
                {

                    try
                    {
                        XDocument doc = XDocument.Load(configInfo.ConfigFile);

                        var ele = doc.Root.XPathSelectElement(xPression);

                        if (ele != null)
                        {
                            if (encrypted)
                            {
                                // Only the encrypted path trims the stored text;
                                // ConvertToUnsecureString then turns the decrypted result into a
                                // plain string. Plain values come back exactly as stored.
                                return Security.ReturnDecryptedPassword(ele.Value.ToString().Trim()).ConvertToUnsecureString();


                            }
                            else
                            {
                                return ele.Value;
                            }
                        }

                    }
                    catch (NullReferenceException)
                    {
                        throw new NullReferenceException(xPression + " Element not found in Config.Xml");

                    }
                    catch (Exception)
                    {

                        throw;
                    }

                }
                else
                {

                    throw new ApplicationException("Error in validating the config xml file.");
                }

                return null;

            }
            catch (Exception)
            {

                throw;
            }
        }

        /// <summary>
        /// In-memory form of GetConfigInfo(parent, parm) over an element sequence. With encrypted
        /// false, no match returns null rather than throwing; more than one match throws
        /// InvalidOperationException in either mode.
        /// </summary>
        public static string GetElementValue(this IEnumerable<XElement> xml, string parent, string parm, bool encrypted)
        {
            if (!encrypted)
            {
                return xml.Descendants(parent).Descendants(parm).Select(p => p.Value).SingleOrDefault();
            }
            else
            {
                return Security.ReturnDecryptedPassword(xml.Descendants(parent).Descendants(parm).Select(p => p.Value).SingleOrDefault()).ConvertToUnsecureString();
            }

        }

        /// <summary>
        /// Looks only at direct children named parent, as the non-extension GetConfigInfo overload
        /// does. A missing attribute throws NullReferenceException, and with encrypted set the
        /// attribute text is decrypted before it is returned.
        /// </summary>
        public static string GetAttributValue(this IEnumerable<XElement> xml, string parent, string attribute, bool encrypted)
        {
            if (!encrypted)
            {
                return xml.Elements(parent).Attributes(attribute).SingleOrDefault().Value;
            }
            else
            {
                return Security.ReturnDecryptedPassword(xml.Elements(parent).Attributes(attribute).SingleOrDefault().Value).ConvertToUnsecureString();
            }
        }

        public static string dotSlash = "./";
        /// <summary>
        /// Parents builds its path with this public mutable field, so changing it at run time
        /// changes every path Parents returns.
        /// </summary>
        public static string slash = "/";
        public static string dot = ".";

        /// <summary>
        /// Builds the slash-separated path of ancestor names between the element named name and the
        /// root element, leaving both out. Every step needs exactly one element with that local
        /// name in xml: none throws NullReferenceException, and more than one throws
        /// InvalidOperationException. Names are matched without a namespace.
        /// </summary>
        public static string Parents(this XName name, XName root, XElement xml)
        {

            // Trace for <Config><Mail><Smtp><Host/></Smtp></Mail></Config> with name "Host" and
            // root "Config": the first pass gives "/Smtp", the second gives "/Mail/Smtp", and then
            // Mail's parent is Config, so "/Mail/Smtp" is returned.
            string parentPath = name.LocalName;
            string xPath = string.Empty;

                do
                {


                    XElement currItem = xml.Descendants(parentPath).SingleOrDefault();
                                // An element whose parent is root, or that has no parent, ends the
                                // climb here; a direct child of root gives an empty string.
                                if (currItem.Parent != null && currItem.Parent.Name.LocalName != root.LocalName)
                                {

                                    // Each parent's name is put in front, so the path reads from
                                    // the top down.
                                    xPath = slash + currItem.Parent.Name.LocalName + xPath;
                                    parentPath = currItem.Parent.Name.LocalName;
                                }
                                else
                                {
                                    return xPath;
                                }

            }

        while (xml.Descendants(parentPath).SingleOrDefault().Parent != null && xml.Descendants(parentPath).SingleOrDefault().Parent.Name.LocalName != root.LocalName);
                
            

            return xPath;
        }

        /// <summary>
        /// Collects the trimmed text of every parm element below the given elements into one
        /// MailAddressCollection. MailAddressCollection.Add parses each string, so a
        /// comma-separated entry adds several addresses, while an empty or malformed entry throws
        /// and no collection is returned.
        /// </summary>
        public static MailAddressCollection CreateAddressCollection(this IEnumerable<XElement> mailAddresses, string parm)
        {
            try
            {
                var mailTo = new MailAddressCollection();

                foreach (var item in mailAddresses.Descendants(parm))
                {
                    mailTo.Add(item.Value.Trim());
                }

                return mailTo;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
