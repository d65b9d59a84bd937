Imports My_MP4Box_GUI
Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading
Imports System.Reflection
Imports System.Resources
Imports System.IO

namespace Global.ldr
public class FormResourceLoader
  ''' <summary>
  ''' Reapplies the resources of e's own type to e and to each non-null reference field that has a
  ''' name. The outer Catch swallows every exception, so a failure can leave e only partly updated.
  ''' </summary>
  public shared sub load_resources(e as object)
    try
      '' pause layout logic
      if ( TypeOf ( e ) is Control ) then
        ' Only a Control is suspended. The Finally below resumes the same one, so the pair stays
        ' matched.
        CType(e, Control).SuspendLayout()
      end if
      try
        dim t as type = e.GetType()
        dim mi as MethodInfo = nothing

        '' fetch the resource table
        dim ci as CultureInfo = Thread.CurrentThread.CurrentCulture
        ' For culture fr-FR and type ldr.Form1 this gives ldr.Form1.fr-FR.resources. Only the
        ' type's own assembly is searched, and a parent culture such as fr is never tried.
        dim rn as string = t.FullName + "." + ci.Name + ".resources"
        dim st as Stream = t.Assembly.GetManifestResourceStream(rn) 

        '' if the culture-specific resources are missing, try the neutral ones
        if( st is nothing ) then 
          st = t.Assembly.GetManifestResourceStream(t.FullName + ".resources")
        end if

        if (st is nothing) then
          ' Leaving here still runs the Finally, so layout on e is resumed.
          exit sub
        end if

        dim rs as new ResourceSet(new System.Resources.Extensions.DeserializingResourceReader(st))
        dim en as IDictionaryEnumerator = rs.GetEnumerator()

        '' we have to read the entire ResourceSet immediately into 
        '' a hash table
        dim resources as Hashtable = new Hashtable()
        while(en.MoveNext())
          resources.Add(en.Key, en.Value)
        end while
        '' the table holds what is needed, so the set and its stream are closed
        rs.Close()
        if (resources.Count = 0) then
          exit sub
        end if

      	'' walk thru the fields on the form/control with a FieldType that is a class
      	dim field_info() as FieldInfo
      	if ( TypeOf e is Component ) then
      	  '' retrieve the hidden private members of the base class by 
      	  '' walking the inheritence tree up to the Component class
          dim nFields as integer = 0
          dim cur_type as type = t
          while (not (cur_type is nothing))
            dim fields() as FieldInfo = cur_type.GetFields( _
                  BindingFlags.DeclaredOnly Or _
                  BindingFlags.Instance Or _
                  BindingFlags.Public Or _
                  BindingFlags.NonPublic)
            nFields += fields.Length()
            cur_type = cur_type.BaseType()
            ' Stops before Component, so fields declared by Component and its bases are never
            ' collected.
            if (cur_type is getType(Component)) then
              exit while
            end if
          end while
  
      	  '' now, built the correct sized field array
          ReDim field_info(nFields-1)
          cur_type = t
          nFields = 0
          while (not (cur_type is nothing))
            dim fields() as FieldInfo = cur_type.GetFields( _
                  BindingFlags.DeclaredOnly Or _
                  BindingFlags.Instance Or _
                  BindingFlags.Public Or _
                  BindingFlags.NonPublic)
            for a = 0 to fields.Length()-1
              field_info(nFields) = fields(a)
              nFields += 1
            next
          cur_type = cur_type.BaseType()
          if (cur_type is getType(Component)) then
            exit while
          end if
          end while
        else
      	  '' Other than the special base Component object, if you override 
      	  '' the base object into a derived object, fields in the base class
      	  '' become hidden
          field_info = t.GetFields( _
                BindingFlags.DeclaredOnly Or _
                BindingFlags.Instance Or _
                BindingFlags.Public Or _
                BindingFlags.NonPublic)
        end if

        '' Call the SuspendLayout() method on all components on the form
        '' that are of type control
        for a = 0 to field_info.Length()-1
          if ( field_info(a).FieldType.IsClass ) then
            '' field is a class - retrieve from the current object instance
            dim o as object = field_info(a).GetValue(e)
            if ( not (o is nothing) ) then
              '' Call SuspendLayout() on the Control or its derived object
              if ( TypeOf ( o ) is Control ) then
                dim c as Control = CType (o, Control)
                ' Only controls with children are suspended. The resume loop uses the same test,
                ' so every suspend gets exactly one resume.
                if ( c.Controls.Count() > 0 ) then
                  c.SuspendLayout()
                end if
              end if
            end if
          end if
        next

        ' ApplyResources and GetObject resolve by CurrentUICulture, while the table above was
        ' chosen by CurrentCulture. The table only decides which indexed keys are tried.
        dim reader as new ComponentResourceManager(t)

        '' walk thru the fields on the form/control with a FieldType that is a class
        for a = 0 to field_info.Length()-1
          if ( not ( field_info(a).IsNotSerialized ) ) then
            if ( field_info(a).FieldType.IsClass ) then
              '' field is a class - retrieve from the current object instance
              dim o as object = field_info(a).GetValue(e)
              if ( not ( o is nothing ) ) then
                '' the field name is the string represntation of the instance
                '' retrieve from the resource table
                dim fld_type as Type = o.GetType()
                dim loc_name as string = nothing 

                '' test for a "Name" property
                dim pi as PropertyInfo = fld_type.GetProperty("Name", GetType(string) )
                if ( not ( pi is nothing ) ) then
                  try
                    ' A getter that throws leaves loc_name Nothing, and the property search below
                    ' runs instead.
                    loc_name = CType ( pi.GetValue(o, nothing), string )
                  catch
                    '' ignore errors
                  end try
                end if

                '' okay, look for the property that dereferences to the member field
                if (loc_name is nothing) OrElse (loc_name = "") then
                  ' Finds a property of t whose getter returns this same instance, and uses its
                  ' name as the resource key.
                  dim pciArr as PropertyInfo() = t.GetProperties( _
                      BindingFlags.DeclaredOnly Or _
                        BindingFlags.Instance Or _
                        BindingFlags.Public Or _
                        BindingFlags.NonPublic)

                  for b = 0 to pciArr.Length()-1
          	        '' need to use getGetMethod() because the get is private - do not care is private
                    mi = pciArr(b).getGetMethod(true)

                    '' look for a zero parameter method with the correct return type
                    if ( not ( mi is nothing ) ) then
                      ' Is compares exact types, so a property declared as a base type of the
                      ' value never matches.
                      if ( mi.ReturnType() Is o.GetType() ) then
                        if ( mi.GetParameters().Length() = 0 ) then
                          '' again, we do not care is the method is private or public, just
                          '' invoke with the instance class & capture return value . . .
                          dim ov as object = mi.Invoke(e, nothing)
                          ' This is identity, not equality: the property must return this very
                          ' instance.
                          if ( ov Is o ) then
                            '' got it - save the name
                            loc_name = pciArr(b).Name()
                            exit for
                          end if
                        end if
                      end if
                    end if
                  next
                end if
                if ( (loc_name is nothing) OrElse (loc_name = "") ) then
                  loc_name = field_info(a).Name()
                end if

                if ( ( Not (loc_name is nothing) ) AndAlso (loc_name <> "") ) then
                  '' apply the resource to the component
      	          reader.ApplyResources(o, loc_name)

          	      '' we have a problem is a field is an array object - specifically a 
          	      '' collections object
                  dim props as PropertyDescriptorCollection = ( TypeDescriptor.GetProperties(o) )
                  for d = 0 to props.Count-1
                    dim prop as PropertyDescriptor = props(d)
                    ' Only properties serialized as content, such as item collections, are scanned
                    ' for indexed entries.
                    if( prop.SerializationVisibility = DesignerSerializationVisibility.Content) then
                      dim vo as object = prop.GetValue(o)
                      if( TypeOf vo is ilist ) then
                        '' field is a an array (ilist object)
                        for c = 0 to CType(vo, ilist).Count-1
                          '' retrieve from the current object instance

                          '' row-like index: name.0
                          dim n as string = ( loc_name + "." + prop.Name() )
                          if ( c > 0 ) then
                            n += c.ToString()
                          end if
                  
                          '' test 1st. the field is there - this is our condition that 
                          '' reformattable has reformatted the form's children and 
                          '' this is one of them . . .
                          if ( resources.ContainsKey(n) ) then
                            '' . . . field with an array type . . .
                            dim r as object = reader.GetObject(n)
                            ' A read-only or fixed-size list throws here. The element keeps its
                            ' value and the loop goes on.
                            try
                              '' HACK: note assignment, no cast is required
                              '' HACK: if the array pointer is *not* read-only
                              CType(vo, ilist)(c) = r 
                            catch
                              '' an exception has occured, probably due to 
                              '' an attempt to overwrite a read-only property
                              '' ignore the error messages
                            end try
           	              end if
                      	next
                      end if
           	        end if
           	      next
                end if
              end if
            end if
          end if
        next

        '' apply the resources of the form itself
        try
          ' $this is the key prefix for e's own properties. Any error here is ignored.
          reader.ApplyResources(e, "$this")
        catch
          '' ignore that the top level form does not have a resource entry
        end try

        '' Fix the AutoScaleDimensions - for whatever reason, the ResourceManager object
        '' does not set this property. We can do this by hand
        '' test 1st. the AutoScaleDimentions field is there - this is our condition that 
        '' reformattable has reformatted the form's children and this is one of them . . .
        if ( resources.ContainsKey("$this.AutoScaleDimensions") ) then
          '' field is an size object
          dim value as object = reader.GetObject("$this.AutoScaleDimensions")
          if ( TypeOf value Is Size ) then
            ' The value is stored as Size, so 6, 13 becomes SizeF 6.0, 13.0. This cast requires e
            ' to be a ContainerControl.
            CType(e, ContainerControl).AutoScaleDimensions = _
              new SizeF( CType(value, Size).Width,  CType(value, Size).Height )
          end if
        end if

        '' unpause layout logic
        '' walk thru the fields on the form/control with a FieldType that is a class
        for a = field_info.Length()-1 to 0 step -1
          ' Walks the fields in reverse of the suspend order.
          if ( field_info(a).FieldType.IsClass ) then
            '' field is a class - retrieve from the current object instance
            dim o as object = field_info(a).GetValue(e)
            if ( not (o is nothing) ) then
              '' cf. above
              if ( TypeOf ( o ) is Control ) then
                dim c as Control = CType (o, Control)
                if ( c.Controls.Count() > 0 ) then
                  ' ResumeLayout(false) skips the pending layout, and PerformLayout then runs it
                  ' once.
                  c.ResumeLayout(false)
                  c.PerformLayout()
                end if
              end if
            end if
          end if
        next
      finally
        if ( TypeOf ( e ) is Control ) then
          ' This is in Finally so it runs after every exit above, including exceptions.
          CType(e, Control).ResumeLayout(false)
        end if
      end try
    catch ' exceptions to ignore
    end try
  end sub
end class
End Namespace
