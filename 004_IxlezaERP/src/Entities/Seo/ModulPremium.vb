' Fills a Modul instance with default SEO text templates and hands the same instance back.
' GetPremium works through sections in a fixed order: tag values, shop pages, action, blog,
' search, the three TecDoc vehicle trees plus a reverse tree, ACIEmbedded and universal parts. For
' each text field it assigns a brand-new SortedList keyed by Languages, then adds one entry under
' Languages.Undefined. The entries are either literal tag values, such as separators, or template
' strings made of %%name%% tokens joined by spaces and punctuation. The method only assigns lists
' into nested objects, so every object on each access path, such as Tags.CustomVariable or
' TecDoc.Motorcycle.Engine, must already be non-Nothing; any text those lists held before, for any
' language, is discarded.
Imports Ixleza.ElvaLia.Culture

Namespace Entities.Seo
	''' <summary>
	''' Serializable lets a prepared instance, including all lists GetPremium assigns, go through
	''' .NET runtime serialization. That succeeds only if every object reachable from the instance
	''' is serializable as well.
	''' </summary>
	<Serializable>
	Public Class ModulPremium
		Inherits Modul
		''' <summary>
		''' Mutates this instance in place rather than building a copy. Each list is replaced before
		''' its Add, so calling the method a second time cannot hit the duplicate-key
		''' ArgumentException that SortedList.Add raises. Without those New lines, an Add would
		''' throw: on an existing Undefined key if a list already had one, or with
		''' NullReferenceException if a list were Nothing.
		''' </summary>
		Public Function GetPremium() As Modul

			' Fifteen tag lists: separators, contact data and address parts, most in a plain and a
			' "2" variant. ZipCode has no second variant among them. All are created here before
			' any entry is added further down.
			Me.Tags.Sep = New SortedList(Of Languages, String)
			Me.Tags.Sep2 = New SortedList(Of Languages, String)
			Me.Tags.Email = New SortedList(Of Languages, String)
			Me.Tags.Email2 = New SortedList(Of Languages, String)
			Me.Tags.Phone = New SortedList(Of Languages, String)
			Me.Tags.Phone2 = New SortedList(Of Languages, String)
			Me.Tags.Street = New SortedList(Of Languages, String)
			Me.Tags.Street2 = New SortedList(Of Languages, String)
			Me.Tags.Address = New SortedList(Of Languages, String)
			Me.Tags.Address2 = New SortedList(Of Languages, String)
			Me.Tags.City = New SortedList(Of Languages, String)
			Me.Tags.City2 = New SortedList(Of Languages, String)
			Me.Tags.ZipCode = New SortedList(Of Languages, String)
			Me.Tags.Region = New SortedList(Of Languages, String)
			Me.Tags.Region2 = New SortedList(Of Languages, String)

			' Tags.CustomVariable itself is only read here, never created, so it must already
			' exist or these five assignments throw NullReferenceException.
			Me.Tags.CustomVariable.Variable1 = New SortedList(Of Languages, String)
			Me.Tags.CustomVariable.Variable2 = New SortedList(Of Languages, String)
			Me.Tags.CustomVariable.Variable3 = New SortedList(Of Languages, String)
			Me.Tags.CustomVariable.Variable4 = New SortedList(Of Languages, String)
			Me.Tags.CustomVariable.Variable5 = New SortedList(Of Languages, String)
			' Sep gets a hyphen and Sep2, on the next line, a vertical bar. These two are the only
			' tag entries with visible characters. The templates below use %%sep%% and %%sep2%%
			' tokens that carry the same names as these tags.
			Me.Tags.Sep.Add(Languages.Undefined, "-")
			Me.Tags.Sep2.Add(Languages.Undefined, "|")
			' The contact and address tags still receive an entry, with an empty value, rather
			' than no entry at all. After this method each of these lists therefore holds exactly
			' one key, Languages.Undefined, and a lookup under any other language key finds
			' nothing in it.
			Me.Tags.Email.Add(Languages.Undefined, "")
			Me.Tags.Email2.Add(Languages.Undefined, "")
			Me.Tags.Phone.Add(Languages.Undefined, "")
			Me.Tags.Phone2.Add(Languages.Undefined, "")
			Me.Tags.Street.Add(Languages.Undefined, "")
			Me.Tags.Street2.Add(Languages.Undefined, "")
			Me.Tags.Address.Add(Languages.Undefined, "")
			Me.Tags.Address2.Add(Languages.Undefined, "")
			Me.Tags.City.Add(Languages.Undefined, "")
			Me.Tags.City2.Add(Languages.Undefined, "")
			Me.Tags.ZipCode.Add(Languages.Undefined, "")
			Me.Tags.Region.Add(Languages.Undefined, "")
			Me.Tags.Region2.Add(Languages.Undefined, "")

			' The custom variables follow the same one-entry pattern. None of the %%...%%
			' templates assigned in this method names a custom variable token.
			Me.Tags.CustomVariable.Variable1.Add(Languages.Undefined, "")
			Me.Tags.CustomVariable.Variable2.Add(Languages.Undefined, "")
			Me.Tags.CustomVariable.Variable3.Add(Languages.Undefined, "")
			Me.Tags.CustomVariable.Variable4.Add(Languages.Undefined, "")
			Me.Tags.CustomVariable.Variable5.Add(Languages.Undefined, "")

			' Page section: fourteen pages, each given its lists first and filled further down,
			' starting with the Home templates. Page and ACIEmbedded are referenced without the Me
			' qualifier used by the other sections.
			Page.Home.Title = New SortedList(Of Languages, String)
			Page.Home.ContentTitle = New SortedList(Of Languages, String)
			Page.Home.Description = New SortedList(Of Languages, String)

			' Beyond the common Title, ContentTitle and Description, product detail blocks get
			' ContentTitleTecDoc and ImgTitle. This five-list shape recurs in the Action, Search,
			' each TecDoc vehicle and UniversalParts product detail blocks.
			Page.ProductDetail.Title = New SortedList(Of Languages, String)
			Page.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
			Page.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
			Page.ProductDetail.Description = New SortedList(Of Languages, String)
			Page.ProductDetail.ImgTitle = New SortedList(Of Languages, String)

			' ProductDetailInformations has no ContentTitle. It instead has three heading lists
			' for parameters, OE numbers and car applications, and all five of its lists are later
			' filled with the bare %%premium%% template.
			Page.ProductDetailInformations.Title = New SortedList(Of Languages, String)
			Page.ProductDetailInformations.Description = New SortedList(Of Languages, String)
			Page.ProductDetailInformations.ParametersTitle = New SortedList(Of Languages, String)
			Page.ProductDetailInformations.OENumbersTitle = New SortedList(Of Languages, String)
			Page.ProductDetailInformations.CarApplicationsTitle = New SortedList(Of Languages, String)

			Page.Registration.Title = New SortedList(Of Languages, String)
			Page.Registration.ContentTitle = New SortedList(Of Languages, String)
			Page.Registration.Description = New SortedList(Of Languages, String)

			Page.Basket.Title = New SortedList(Of Languages, String)
			Page.Basket.Description = New SortedList(Of Languages, String)
			Page.Basket.ContentTitle = New SortedList(Of Languages, String)

			Page.Login.Title = New SortedList(Of Languages, String)
			Page.Login.Description = New SortedList(Of Languages, String)
			Page.Login.ContentTitle = New SortedList(Of Languages, String)

			Page.Order.Title = New SortedList(Of Languages, String)
			Page.Order.Description = New SortedList(Of Languages, String)
			Page.Order.ContentTitle = New SortedList(Of Languages, String)

			Page.OrderRecapitulation.Title = New SortedList(Of Languages, String)
			Page.OrderRecapitulation.Description = New SortedList(Of Languages, String)
			Page.OrderRecapitulation.ContentTitle = New SortedList(Of Languages, String)

			Page.OrderSend.Title = New SortedList(Of Languages, String)
			Page.OrderSend.Description = New SortedList(Of Languages, String)
			Page.OrderSend.ContentTitle = New SortedList(Of Languages, String)

			Page.Contact.Title = New SortedList(Of Languages, String)
			Page.Contact.ContentTitle = New SortedList(Of Languages, String)
			Page.Contact.Description = New SortedList(Of Languages, String)

			Page.Dashboard.Title = New SortedList(Of Languages, String)
			Page.Dashboard.ContentTitle = New SortedList(Of Languages, String)
			Page.Dashboard.Description = New SortedList(Of Languages, String)

			Page.Information.Title = New SortedList(Of Languages, String)
			Page.Information.ContentTitle = New SortedList(Of Languages, String)
			Page.Information.Description = New SortedList(Of Languages, String)

			Page.ErrorPage.Title = New SortedList(Of Languages, String)
			Page.ErrorPage.ContentTitle = New SortedList(Of Languages, String)
			Page.ErrorPage.Description = New SortedList(Of Languages, String)

			Page.Article.Title = New SortedList(Of Languages, String)
			Page.Article.ContentTitle = New SortedList(Of Languages, String)
			Page.Article.Description = New SortedList(Of Languages, String)

			' Tokens are written with two percent signs on each side and separated by single
			' spaces. The Home title, for example, holds five tokens and four spaces, with %%sep%%
			' between title and premium and %%sep2%% before the shop name.
			Page.Home.Title.Add(Languages.Undefined, "%%title%% %%sep%% %%premium%% %%sep2%% %%eshop%%")
			Page.Home.ContentTitle.Add(Languages.Undefined, "")
			' This is the only template in the method that uses the second contact tokens
			' %%city2%%, %%email2%% and %%phone2%%. No template here uses the first-variant tokens
			' such as %%email%% or %%city%%.
			Page.Home.Description.Add(Languages.Undefined, "%%title%% %%eshop%%. %%premium%% %%sep%% %%city2%%. %%email2%%. %%phone2%%.")

			' The page product title carries only premium and shop name, while the
			' product-specific tokens go into ContentTitle and ImgTitle.
			Page.ProductDetail.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			' The TecDoc content title swaps %%title%% %%title2%% for %%tecdoctitle%%, and
			' ImgTitle ends in %%tecdoccode%% instead of %%code%%. These ContentTitle and
			' ContentTitleTecDoc strings recur unchanged in every product detail block in this
			' method, while ImgTitle gains leading vehicle tokens in the TecDoc and UniversalParts
			' blocks.
			Page.ProductDetail.ContentTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%code%%")
			Page.ProductDetail.ContentTitleTecDoc.Add(Languages.Undefined, "%%tecdoctitle%% %%brand%% %%code%%")
			Page.ProductDetail.Description.Add(Languages.Undefined, "%%premium%%")
			Page.ProductDetail.ImgTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%tecdoccode%%")

			Page.ProductDetailInformations.Title.Add(Languages.Undefined, "%%premium%%")
			Page.ProductDetailInformations.Description.Add(Languages.Undefined, "%%premium%%")
			Page.ProductDetailInformations.ParametersTitle.Add(Languages.Undefined, "%%premium%%")
			Page.ProductDetailInformations.OENumbersTitle.Add(Languages.Undefined, "%%premium%%")
			Page.ProductDetailInformations.CarApplicationsTitle.Add(Languages.Undefined, "%%premium%%")

			' Registration title and description use the same premium-plus-shop string, without a
			' separator, and its content title is empty.
			Page.Registration.Title.Add(Languages.Undefined, "%%premium%% %%eshop%%")
			Page.Registration.ContentTitle.Add(Languages.Undefined, "")
			Page.Registration.Description.Add(Languages.Undefined, "%%premium%% %%eshop%%")

			' Basket and the three order pages, Order, OrderRecapitulation and OrderSend, share
			' one pattern built on %%page%% instead of %%premium%%: title "page sep2 eshop",
			' description "page. eshop", and an empty content title.
			Page.Basket.Title.Add(Languages.Undefined, "%%page%% %%sep2%% %%eshop%%")
			Page.Basket.Description.Add(Languages.Undefined, "%%page%%. %%eshop%%")
			Page.Basket.ContentTitle.Add(Languages.Undefined, "")

			' Login uses the same layout as Basket but with %%premium%% in place of %%page%%.
			Page.Login.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			Page.Login.Description.Add(Languages.Undefined, "%%premium%%. %%eshop%%")
			Page.Login.ContentTitle.Add(Languages.Undefined, "")

			Page.Order.Title.Add(Languages.Undefined, "%%page%% %%sep2%% %%eshop%%")
			Page.Order.Description.Add(Languages.Undefined, "%%page%%. %%eshop%%")
			Page.Order.ContentTitle.Add(Languages.Undefined, "")

			Page.OrderRecapitulation.Title.Add(Languages.Undefined, "%%page%% %%sep2%% %%eshop%%")
			Page.OrderRecapitulation.Description.Add(Languages.Undefined, "%%page%%. %%eshop%%")
			Page.OrderRecapitulation.ContentTitle.Add(Languages.Undefined, "")

			Page.OrderSend.Title.Add(Languages.Undefined, "%%page%% %%sep2%% %%eshop%%")
			Page.OrderSend.Description.Add(Languages.Undefined, "%%page%%. %%eshop%%")
			Page.OrderSend.ContentTitle.Add(Languages.Undefined, "")

			' Contact, Dashboard and Information reverse the Login layout. ContentTitle carries
			' the "premium. eshop" text and Description is left empty, whereas Basket, Login and
			' the order pages fill Description and leave ContentTitle empty.
			Page.Contact.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			Page.Contact.ContentTitle.Add(Languages.Undefined, "%%premium%%. %%eshop%%")
			Page.Contact.Description.Add(Languages.Undefined, "")

			Page.Dashboard.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			Page.Dashboard.ContentTitle.Add(Languages.Undefined, "%%premium%%. %%eshop%%")
			Page.Dashboard.Description.Add(Languages.Undefined, "")

			Page.Information.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			Page.Information.ContentTitle.Add(Languages.Undefined, "%%premium%%. %%eshop%%")
			Page.Information.Description.Add(Languages.Undefined, "")

			' ErrorPage stores one identical string in both Title and ContentTitle, with %%sufix%%
			' placed after premium and before the second separator.
			Page.ErrorPage.Title.Add(Languages.Undefined, "%%premium%% %%sufix%% %%sep2%% %%eshop%%")
			Page.ErrorPage.ContentTitle.Add(Languages.Undefined, "%%premium%% %%sufix%% %%sep2%% %%eshop%%")
			Page.ErrorPage.Description.Add(Languages.Undefined, "")

			' The Article title is the longest page template and uses both separators: premium and
			' prefix come before %%sep%%, title and sufix before %%sep2%%, and the shop name comes
			' last.
			Page.Article.Title.Add(Languages.Undefined, "%%premium%% %%prefix%% %%sep%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Page.Article.ContentTitle.Add(Languages.Undefined, "%%title%%")
			Page.Article.Description.Add(Languages.Undefined, "%%premium%% %%title%%. %%eshop%%")

			' Action has two blocks: ActionDetail with the three common lists, and ProductDetail
			' with the five-list product shape. As elsewhere, every list is replaced before it is
			' filled.
			Me.Action.ActionDetail.Title = New SortedList(Of Languages, String)
			Me.Action.ActionDetail.ContentTitle = New SortedList(Of Languages, String)
			Me.Action.ActionDetail.Description = New SortedList(Of Languages, String)

			Me.Action.ProductDetail.Title = New SortedList(Of Languages, String)
			Me.Action.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
			Me.Action.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
			Me.Action.ProductDetail.Description = New SortedList(Of Languages, String)
			Me.Action.ProductDetail.ImgTitle = New SortedList(Of Languages, String)

			' The ActionDetail templates centre on %%title%% rather than %%premium%%. Its title
			' and description both add %%sufix%% after the title.
			Me.Action.ActionDetail.Title.Add(Languages.Undefined, "%%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.Action.ActionDetail.ContentTitle.Add(Languages.Undefined, "%%title%%")
			Me.Action.ActionDetail.Description.Add(Languages.Undefined, "%%title%%. %%sufix%% %%eshop%%")

			' Unlike Page.ProductDetail, the action product title carries title, brand and code
			' itself, while its description is reduced to %%premium%%.
			Me.Action.ProductDetail.Title.Add(Languages.Undefined, "%%title%% %%brand%% %%code%% %%sep2%% %%eshop%%")
			Me.Action.ProductDetail.ContentTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%code%%")
			Me.Action.ProductDetail.ContentTitleTecDoc.Add(Languages.Undefined, "%%tecdoctitle%% %%brand%% %%code%%")
			Me.Action.ProductDetail.Description.Add(Languages.Undefined, "%%premium%%")
			Me.Action.ProductDetail.ImgTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%tecdoccode%%")

			' Blog has Home, Category and Post blocks, each with the three common lists created
			' here and filled right after.
			Me.Blog.Home.Title = New SortedList(Of Languages, String)
			Me.Blog.Home.ContentTitle = New SortedList(Of Languages, String)
			Me.Blog.Home.Description = New SortedList(Of Languages, String)

			Me.Blog.Category.Title = New SortedList(Of Languages, String)
			Me.Blog.Category.ContentTitle = New SortedList(Of Languages, String)
			Me.Blog.Category.Description = New SortedList(Of Languages, String)

			Me.Blog.Post.Title = New SortedList(Of Languages, String)
			Me.Blog.Post.ContentTitle = New SortedList(Of Languages, String)
			Me.Blog.Post.Description = New SortedList(Of Languages, String)

			' Blog home is keyed on %%page%%. Category and Post use %%title%%, and in both of them
			' the Description string matches the Title string character for character.
			Me.Blog.Home.Title.Add(Languages.Undefined, "%%page%% %%sufix%% %%sep2%% %%eshop%%")
			Me.Blog.Home.ContentTitle.Add(Languages.Undefined, "%%page%%")
			Me.Blog.Home.Description.Add(Languages.Undefined, "%%page%%")

			Me.Blog.Category.Title.Add(Languages.Undefined, "%%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.Blog.Category.ContentTitle.Add(Languages.Undefined, "%%title%%")
			Me.Blog.Category.Description.Add(Languages.Undefined, "%%title%% %%sufix%% %%sep2%% %%eshop%%")

			' The post title puts %%sep%% between title and title2 and %%sep2%% before the shop
			' name, so each separator token appears exactly once.
			Me.Blog.Post.Title.Add(Languages.Undefined, "%%title%% %%sep%% %%title2%% %%sufix%% %%sep2%% %%eshop%%")
			Me.Blog.Post.ContentTitle.Add(Languages.Undefined, "%%title%%")
			Me.Blog.Post.Description.Add(Languages.Undefined, "%%title%% %%sep%% %%title2%% %%sufix%% %%sep2%% %%eshop%%")

			' Search has a Products listing block with three lists and a ProductDetail block with
			' the five-list product shape.
			Me.Search.Products.Title = New SortedList(Of Languages, String)
			Me.Search.Products.ContentTitle = New SortedList(Of Languages, String)
			Me.Search.Products.Description = New SortedList(Of Languages, String)

			Me.Search.ProductDetail.Title = New SortedList(Of Languages, String)
			Me.Search.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
			Me.Search.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
			Me.Search.ProductDetail.Description = New SortedList(Of Languages, String)
			Me.Search.ProductDetail.ImgTitle = New SortedList(Of Languages, String)

			' This is the only Search template that opens with premium followed by %%sep%%. The
			' content title below puts %%page%% and a colon before the title, with two spaces
			' after the colon as stored.
			Me.Search.Products.Title.Add(Languages.Undefined, "%%premium%% %%sep%% %%prefix%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.Search.Products.ContentTitle.Add(Languages.Undefined, "%%page%%:  %%title%%")
			Me.Search.Products.Description.Add(Languages.Undefined, "%%premium%% %%title%%. %%eshop%%")

			' Unlike the other product detail titles, this one starts with %%brand%%. The
			' description string below ends with a trailing space as stored.
			Me.Search.ProductDetail.Title.Add(Languages.Undefined, "%%brand%% %%title%% %%title2%% %%sufix%% %%sep2%% %%eshop%%")
			Me.Search.ProductDetail.ContentTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%code%%")
			Me.Search.ProductDetail.ContentTitleTecDoc.Add(Languages.Undefined, "%%tecdoctitle%% %%brand%% %%code%%")
			Me.Search.ProductDetail.Description.Add(Languages.Undefined, "%%premium%% %%brand%% %%title%% %%title2%% ")
			Me.Search.ProductDetail.ImgTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%tecdoccode%%")

			' ReverseTree section: Manufacturer, Model and Engine each get four lists, including
			' Perex.
			Me.TecDoc.ReverseTree.Manufacturer.Title = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Manufacturer.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Manufacturer.Description = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Manufacturer.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.ReverseTree.Model.Title = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Model.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Model.Description = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Model.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.ReverseTree.Engine.Title = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Engine.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Engine.Description = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Engine.Perex = New SortedList(Of Languages, String)


			' ConstructionGroup and Products in the reverse tree get only three lists each. No
			' Perex is created or filled for them here, so any existing value of those properties
			' is left untouched.
			Me.TecDoc.ReverseTree.ConstructionGroup.Title = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.ConstructionGroup.Description = New SortedList(Of Languages, String)

			Me.TecDoc.ReverseTree.Products.Title = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Products.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.ReverseTree.Products.Description = New SortedList(Of Languages, String)

			' The reverse tree manufacturer description joins premium and shop name without the
			' period that the vehicle-type manufacturer descriptions use.
			Me.TecDoc.ReverseTree.Manufacturer.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			Me.TecDoc.ReverseTree.Manufacturer.ContentTitle.Add(Languages.Undefined, "%%premium%%")
			Me.TecDoc.ReverseTree.Manufacturer.Description.Add(Languages.Undefined, "%%premium%% %%eshop%%")
			Me.TecDoc.ReverseTree.Manufacturer.Perex.Add(Languages.Undefined, "%%premium%%")

			' Reverse tree Model uses %%title%% %%title2%% instead of premium in its titles, and
			' Engine names %%manufacturer%% and %%model%%. None of the reverse tree templates uses
			' %%sufix%%.
			Me.TecDoc.ReverseTree.Model.Title.Add(Languages.Undefined, "%%title%% %%title2%% %%sep2%% %%eshop%%")
			Me.TecDoc.ReverseTree.Model.ContentTitle.Add(Languages.Undefined, "%%title%% %%title2%%")
			Me.TecDoc.ReverseTree.Model.Description.Add(Languages.Undefined, "%%premium%% %%title%% %%title2%% %%eshop%%")
			Me.TecDoc.ReverseTree.Model.Perex.Add(Languages.Undefined, "%%premium%%")

			Me.TecDoc.ReverseTree.Engine.Title.Add(Languages.Undefined, "%%title%% %%manufacturer%% %%model%% %%sep2%% %%eshop%%")
			Me.TecDoc.ReverseTree.Engine.ContentTitle.Add(Languages.Undefined, "%%title%% %%manufacturer%% %%model%%")
			Me.TecDoc.ReverseTree.Engine.Description.Add(Languages.Undefined, "%%page%% %%title%% %%manufacturer%% %%model%%. %%eshop%%")
			Me.TecDoc.ReverseTree.Engine.Perex.Add(Languages.Undefined, "%%premium%%")

			' ConstructionGroup and Products here share identical strings: "page sep2 eshop" for
			' Title and Description, and the bare %%title%% for ContentTitle.
			Me.TecDoc.ReverseTree.ConstructionGroup.Title.Add(Languages.Undefined, "%%page%% %%sep2%% %%eshop%%")
			Me.TecDoc.ReverseTree.ConstructionGroup.ContentTitle.Add(Languages.Undefined, "%%title%%")
			Me.TecDoc.ReverseTree.ConstructionGroup.Description.Add(Languages.Undefined, "%%page%% %%sep2%% %%eshop%%")

			Me.TecDoc.ReverseTree.Products.Title.Add(Languages.Undefined, "%%page%% %%sep2%% %%eshop%%")
			Me.TecDoc.ReverseTree.Products.ContentTitle.Add(Languages.Undefined, "%%title%%")
			Me.TecDoc.ReverseTree.Products.Description.Add(Languages.Undefined, "%%page%% %%sep2%% %%eshop%%")

			' PersonalVehicle has six blocks. The first five, from Manufacturer to Products, each
			' get a Perex list, while ProductDetail gets the five-list product shape instead.
			Me.TecDoc.PersonalVehicle.Manufacturer.Title = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Manufacturer.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Manufacturer.Description = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Manufacturer.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.PersonalVehicle.Model.Title = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Model.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Model.Description = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Model.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.PersonalVehicle.Engine.Title = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Engine.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Engine.Description = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Engine.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.PersonalVehicle.ConstructionGroup.Title = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.ConstructionGroup.Description = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.ConstructionGroup.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.PersonalVehicle.Products.Title = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Products.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Products.Description = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.Products.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.PersonalVehicle.ProductDetail.Title = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.ProductDetail.Description = New SortedList(Of Languages, String)
			Me.TecDoc.PersonalVehicle.ProductDetail.ImgTitle = New SortedList(Of Languages, String)


			' Going down the levels, the templates name more of the vehicle: Model adds %%title%%,
			' Engine adds %%manufacturer%%, ConstructionGroup adds %%model%%, and Products adds
			' %%engine%%. The Manufacturer level itself carries only premium and shop name.
			Me.TecDoc.PersonalVehicle.Manufacturer.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			Me.TecDoc.PersonalVehicle.Manufacturer.ContentTitle.Add(Languages.Undefined, "%%premium%%")
			Me.TecDoc.PersonalVehicle.Manufacturer.Description.Add(Languages.Undefined, "%%premium%%. %%eshop%%")
			Me.TecDoc.PersonalVehicle.Manufacturer.Perex.Add(Languages.Undefined, "%%premium%%")

			' From Model onward, each Title inserts %%sufix%% just before the %%sep2%% separator
			' and shop name.
			Me.TecDoc.PersonalVehicle.Model.Title.Add(Languages.Undefined, "%%premium%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.PersonalVehicle.Model.ContentTitle.Add(Languages.Undefined, "%%premium%% %%title%%")
			Me.TecDoc.PersonalVehicle.Model.Description.Add(Languages.Undefined, "%%premium%% %%title%%. %%eshop%%")
			Me.TecDoc.PersonalVehicle.Model.Perex.Add(Languages.Undefined, "%%premium%%")

			Me.TecDoc.PersonalVehicle.Engine.Title.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.PersonalVehicle.Engine.ContentTitle.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%%")
			Me.TecDoc.PersonalVehicle.Engine.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%%. %%eshop%%")
			Me.TecDoc.PersonalVehicle.Engine.Perex.Add(Languages.Undefined, "%%premium%%")

			Me.TecDoc.PersonalVehicle.ConstructionGroup.Title.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.PersonalVehicle.ConstructionGroup.ContentTitle.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%%")
			Me.TecDoc.PersonalVehicle.ConstructionGroup.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%%. %%eshop%%")
			' ConstructionGroup is the first Perex in this section with more than %%premium%%. It
			' lists manufacturer, model and engine and ends with a period.
			Me.TecDoc.PersonalVehicle.ConstructionGroup.Perex.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%engine%%.")

			' Products puts %%title%% ahead of %%premium%%, and its title inserts %%prefix%%
			' between manufacturer and model. Its Perex is stored as an empty string.
			Me.TecDoc.PersonalVehicle.Products.Title.Add(Languages.Undefined, "%%title%% %%premium%% %%manufacturer%% %%prefix%% %%model%% %%engine%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.PersonalVehicle.Products.ContentTitle.Add(Languages.Undefined, "%%title%% %%premium%% %%manufacturer%% %%model%% %%engine%%")
			Me.TecDoc.PersonalVehicle.Products.Description.Add(Languages.Undefined, "%%title%% %%premium%% %%manufacturer%% %%model%% %%engine%%. %%eshop%%")
			Me.TecDoc.PersonalVehicle.Products.Perex.Add(Languages.Undefined, "")

			' The product detail title combines vehicle tokens with the product title and brand.
			' Its ImgTitle, below, prepends manufacturer, model and engine to the image title
			' tokens used on Page.ProductDetail.
			Me.TecDoc.PersonalVehicle.ProductDetail.Title.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%prefix%% %%model%% %%title%% %%brand%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.PersonalVehicle.ProductDetail.ContentTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%code%%")
			Me.TecDoc.PersonalVehicle.ProductDetail.ContentTitleTecDoc.Add(Languages.Undefined, "%%tecdoctitle%% %%brand%% %%code%%")
			Me.TecDoc.PersonalVehicle.ProductDetail.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%% %%title2%% %%brand%%. %%eshop%%")
			Me.TecDoc.PersonalVehicle.ProductDetail.ImgTitle.Add(Languages.Undefined, "%%manufacturer%% %%model%% %%engine%% %%title%% %%title2%% %%brand%% %%tecdoccode%%")

			' CommercialVehicle repeats the PersonalVehicle structure: the same six blocks, the
			' same lists and the same create-then-fill order.
			Me.TecDoc.CommercialVehicle.Manufacturer.Title = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Manufacturer.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Manufacturer.Description = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Manufacturer.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.CommercialVehicle.Model.Title = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Model.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Model.Description = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Model.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.CommercialVehicle.Engine.Title = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Engine.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Engine.Description = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Engine.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.CommercialVehicle.ConstructionGroup.Title = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.ConstructionGroup.Description = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.ConstructionGroup.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.CommercialVehicle.Products.Title = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Products.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Products.Description = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.Products.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.CommercialVehicle.ProductDetail.Title = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.ProductDetail.Description = New SortedList(Of Languages, String)
			Me.TecDoc.CommercialVehicle.ProductDetail.ImgTitle = New SortedList(Of Languages, String)


			' Every CommercialVehicle template string matches its PersonalVehicle counterpart
			' exactly. A change meant for all vehicle types therefore has to be repeated in each
			' of the three vehicle sections.
			Me.TecDoc.CommercialVehicle.Manufacturer.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			Me.TecDoc.CommercialVehicle.Manufacturer.ContentTitle.Add(Languages.Undefined, "%%premium%%")
			Me.TecDoc.CommercialVehicle.Manufacturer.Description.Add(Languages.Undefined, "%%premium%%. %%eshop%%")
			Me.TecDoc.CommercialVehicle.Manufacturer.Perex.Add(Languages.Undefined, "%%premium%%")

			Me.TecDoc.CommercialVehicle.Model.Title.Add(Languages.Undefined, "%%premium%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.CommercialVehicle.Model.ContentTitle.Add(Languages.Undefined, "%%premium%% %%title%%")
			Me.TecDoc.CommercialVehicle.Model.Description.Add(Languages.Undefined, "%%premium%% %%title%%. %%eshop%%")
			Me.TecDoc.CommercialVehicle.Model.Perex.Add(Languages.Undefined, "%%premium%%")

			Me.TecDoc.CommercialVehicle.Engine.Title.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.CommercialVehicle.Engine.ContentTitle.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%%")
			Me.TecDoc.CommercialVehicle.Engine.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%%. %%eshop%%")
			Me.TecDoc.CommercialVehicle.Engine.Perex.Add(Languages.Undefined, "%%premium%%")

			Me.TecDoc.CommercialVehicle.ConstructionGroup.Title.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.CommercialVehicle.ConstructionGroup.ContentTitle.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%%")
			Me.TecDoc.CommercialVehicle.ConstructionGroup.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%%. %%eshop%%")
			Me.TecDoc.CommercialVehicle.ConstructionGroup.Perex.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%engine%%.")

			Me.TecDoc.CommercialVehicle.Products.Title.Add(Languages.Undefined, "%%title%% %%premium%% %%manufacturer%% %%prefix%% %%model%% %%engine%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.CommercialVehicle.Products.ContentTitle.Add(Languages.Undefined, "%%title%% %%premium%% %%manufacturer%% %%model%% %%engine%%")
			Me.TecDoc.CommercialVehicle.Products.Description.Add(Languages.Undefined, "%%title%% %%premium%% %%manufacturer%% %%model%% %%engine%%. %%eshop%%")
			Me.TecDoc.CommercialVehicle.Products.Perex.Add(Languages.Undefined, "")

			Me.TecDoc.CommercialVehicle.ProductDetail.Title.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%prefix%% %%model%% %%title%% %%brand%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.CommercialVehicle.ProductDetail.ContentTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%code%%")
			Me.TecDoc.CommercialVehicle.ProductDetail.ContentTitleTecDoc.Add(Languages.Undefined, "%%tecdoctitle%% %%brand%% %%code%%")
			Me.TecDoc.CommercialVehicle.ProductDetail.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%% %%title2%% %%brand%%. %%eshop%%")
			Me.TecDoc.CommercialVehicle.ProductDetail.ImgTitle.Add(Languages.Undefined, "%%manufacturer%% %%model%% %%engine%% %%title%% %%title2%% %%brand%% %%tecdoccode%%")


			' Motorcycle again repeats the PersonalVehicle block layout, with the same Perex lists
			' on the first five blocks.
			Me.TecDoc.Motorcycle.Manufacturer.Title = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Manufacturer.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Manufacturer.Description = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Manufacturer.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.Motorcycle.Model.Title = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Model.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Model.Description = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Model.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.Motorcycle.Engine.Title = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Engine.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Engine.Description = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Engine.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.Motorcycle.ConstructionGroup.Title = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.ConstructionGroup.Description = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.ConstructionGroup.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.Motorcycle.Products.Title = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Products.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Products.Description = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.Products.Perex = New SortedList(Of Languages, String)

			Me.TecDoc.Motorcycle.ProductDetail.Title = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.ProductDetail.Description = New SortedList(Of Languages, String)
			Me.TecDoc.Motorcycle.ProductDetail.ImgTitle = New SortedList(Of Languages, String)


			' The Motorcycle strings are likewise identical to those of the other two vehicle
			' sections.
			Me.TecDoc.Motorcycle.Manufacturer.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			Me.TecDoc.Motorcycle.Manufacturer.ContentTitle.Add(Languages.Undefined, "%%premium%%")
			Me.TecDoc.Motorcycle.Manufacturer.Description.Add(Languages.Undefined, "%%premium%%. %%eshop%%")
			Me.TecDoc.Motorcycle.Manufacturer.Perex.Add(Languages.Undefined, "%%premium%%")

			Me.TecDoc.Motorcycle.Model.Title.Add(Languages.Undefined, "%%premium%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.Motorcycle.Model.ContentTitle.Add(Languages.Undefined, "%%premium%% %%title%%")
			Me.TecDoc.Motorcycle.Model.Description.Add(Languages.Undefined, "%%premium%% %%title%%. %%eshop%%")
			Me.TecDoc.Motorcycle.Model.Perex.Add(Languages.Undefined, "%%premium%%")

			Me.TecDoc.Motorcycle.Engine.Title.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.Motorcycle.Engine.ContentTitle.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%%")
			Me.TecDoc.Motorcycle.Engine.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%%. %%eshop%%")
			Me.TecDoc.Motorcycle.Engine.Perex.Add(Languages.Undefined, "%%premium%%")

			Me.TecDoc.Motorcycle.ConstructionGroup.Title.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.Motorcycle.ConstructionGroup.ContentTitle.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%%")
			Me.TecDoc.Motorcycle.ConstructionGroup.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%%. %%eshop%%")
			Me.TecDoc.Motorcycle.ConstructionGroup.Perex.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%engine%%.")

			Me.TecDoc.Motorcycle.Products.Title.Add(Languages.Undefined, "%%title%% %%premium%% %%manufacturer%% %%prefix%% %%model%% %%engine%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.Motorcycle.Products.ContentTitle.Add(Languages.Undefined, "%%title%% %%premium%% %%manufacturer%% %%model%% %%engine%%")
			Me.TecDoc.Motorcycle.Products.Description.Add(Languages.Undefined, "%%title%% %%premium%% %%manufacturer%% %%model%% %%engine%%. %%eshop%%")
			Me.TecDoc.Motorcycle.Products.Perex.Add(Languages.Undefined, "")

			Me.TecDoc.Motorcycle.ProductDetail.Title.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%prefix%% %%model%% %%title%% %%brand%% %%sufix%% %%sep2%% %%eshop%%")
			Me.TecDoc.Motorcycle.ProductDetail.ContentTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%code%%")
			Me.TecDoc.Motorcycle.ProductDetail.ContentTitleTecDoc.Add(Languages.Undefined, "%%tecdoctitle%% %%brand%% %%code%%")
			Me.TecDoc.Motorcycle.ProductDetail.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%model%% %%title%% %%title2%% %%brand%%. %%eshop%%")
			Me.TecDoc.Motorcycle.ProductDetail.ImgTitle.Add(Languages.Undefined, "%%manufacturer%% %%model%% %%engine%% %%title%% %%title2%% %%brand%% %%tecdoccode%%")

			' ACIEmbedded gets only the three common lists.
			ACIEmbedded.Title = New SortedList(Of Languages, String)
			ACIEmbedded.ContentTitle = New SortedList(Of Languages, String)
			ACIEmbedded.Description = New SortedList(Of Languages, String)

			' The same "premium sep2 eshop" template is stored in all three ACIEmbedded lists.
			ACIEmbedded.Title.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			ACIEmbedded.ContentTitle.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")
			ACIEmbedded.Description.Add(Languages.Undefined, "%%premium%% %%sep2%% %%eshop%%")

			' UniversalParts has three blocks: Home and ConstructionGroup with three lists each,
			' and ProductDetail with the five-list product shape.
			Me.UniversalParts.Home.Title = New SortedList(Of Languages, String)
			Me.UniversalParts.Home.ContentTitle = New SortedList(Of Languages, String)
			Me.UniversalParts.Home.Description = New SortedList(Of Languages, String)

			Me.UniversalParts.ConstructionGroup.Title = New SortedList(Of Languages, String)
			Me.UniversalParts.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
			Me.UniversalParts.ConstructionGroup.Description = New SortedList(Of Languages, String)

			Me.UniversalParts.ProductDetail.Title = New SortedList(Of Languages, String)
			Me.UniversalParts.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
			Me.UniversalParts.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
			Me.UniversalParts.ProductDetail.Description = New SortedList(Of Languages, String)
			Me.UniversalParts.ProductDetail.ImgTitle = New SortedList(Of Languages, String)

			' Universal parts home is keyed on %%title%% and has no premium token.
			' ConstructionGroup, by contrast, uses %%premium%% throughout.
			Me.UniversalParts.Home.Title.Add(Languages.Undefined, "%%title%% %%sep2%% %%eshop%%")
			Me.UniversalParts.Home.ContentTitle.Add(Languages.Undefined, "%%title%%")
			Me.UniversalParts.Home.Description.Add(Languages.Undefined, "%%title%% %%eshop%%")

			Me.UniversalParts.ConstructionGroup.Title.Add(Languages.Undefined, "%%premium%% %%sufix%% %%sep2%% %%eshop%%")
			Me.UniversalParts.ConstructionGroup.ContentTitle.Add(Languages.Undefined, "%%premium%%")
			Me.UniversalParts.ConstructionGroup.Description.Add(Languages.Undefined, "%%premium%%. %%eshop%%")

			' This title uses %%sep%% after premium and %%manufacturer%% before the product
			' titles. The ImgTitle below prepends only the manufacturer, without model or engine.
			Me.UniversalParts.ProductDetail.Title.Add(Languages.Undefined, "%%premium%% %%sep%% %%manufacturer%% %%title%% %%title2%% %%sufix%% %%sep2%% %%eshop%%")
			Me.UniversalParts.ProductDetail.ContentTitle.Add(Languages.Undefined, "%%title%% %%title2%% %%brand%% %%code%%")
			Me.UniversalParts.ProductDetail.ContentTitleTecDoc.Add(Languages.Undefined, "%%tecdoctitle%% %%brand%% %%code%%")
			Me.UniversalParts.ProductDetail.Description.Add(Languages.Undefined, "%%premium%% %%manufacturer%% %%title%% %%title2%%. %%eshop%%")
			Me.UniversalParts.ProductDetail.ImgTitle.Add(Languages.Undefined, "%%manufacturer%% %%title%% %%title2%% %%brand%% %%tecdoccode%%")

			' Returns the instance it just filled, so the caller's reference and the result are
			' the same object. Because the declared type is Modul, callers see the result through
			' the base type.
			Return Me

		End Function


	End Class


End Namespace
